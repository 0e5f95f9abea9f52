// Stand-in for the document archive server that 012's transfer dialog (frmDocuwareTransfer) talks to over
// SOAP 1.1 (basicHttpBinding): DWService (Login, GetAvailableFileCabinets, Logoff), FileCabinetService
// (Connect, GetAllFields), DocumentService (OpenNewDocument, ModifyMetadata, UploadFile, Store, CloseDocument)
// and FilesService (OpenFileWrite, WriteBlock, CloseFile). It listens on http://127.0.0.1:<port>/<service>,
// one ServiceHost per service path, reads and writes the messages' XML itself, and keeps its data in a folder:
//   <data>/<Organization>/users.txt                  "user;password" per line
//   <data>/<Organization>/<FileCabinet>/fields.txt   one index field database name per line
//   <data>/<Organization>/<FileCabinet>/<n>/         a stored document: index.txt ("FIELD;value" per line)
//                                                    and one file per section, "<section><extension>"
// A wrong password is refused with the fault "Invalid DocuWare user password.", an unknown user or organization
// with a fault whose code is RightsException. A document reaches its folder only when Store is called.
// Run: mono DocuwareServer.exe <dataFolder> <port>   (stop it by ending the process), or in-process:
// new DocumentServer(dataFolder, port).Start() ... Dispose().
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Text;
using System.Threading;
using System.Xml.Linq;

namespace DocuwareServer
{
    [ServiceContract(Namespace = "http://tempuri.org/")]
    public interface ISoapEndpoint
    {
        [OperationContract(Action = "*", ReplyAction = "*")]
        Message Handle(Message request);
    }

    /// <summary>The archive server: Start opens the four service paths, Dispose closes them.</summary>
    public sealed class DocumentServer : IDisposable
    {
        private readonly Archive _archive;
        private readonly int _port;
        private readonly List<ServiceHost> _hosts = new List<ServiceHost>();

        public DocumentServer(string dataFolder, int port)
        {
            _archive = new Archive(dataFolder);
            _port = port;
        }

        public string BaseAddress { get { return "http://127.0.0.1:" + _port + "/"; } }

        public void Start()
        {
            foreach (string path in SoapEndpoint.s_operations.Keys)
            {
                var host = new ServiceHost(new SoapEndpoint(_archive, path));
                host.AddServiceEndpoint(typeof(ISoapEndpoint), new BasicHttpBinding { HostNameComparisonMode = HostNameComparisonMode.Exact }, BaseAddress + path);
                host.Open();
                _hosts.Add(host);
            }
        }

        public void Dispose()
        {
            foreach (ServiceHost host in _hosts)
                host.Close();
            _hosts.Clear();
        }

        public static int Main(string[] args)
        {
            int port;
            if (args.Length != 2 || !int.TryParse(args[1], out port))
            {
                Console.Error.WriteLine("usage: DocuwareServer.exe <dataFolder> <port>");
                return 2;
            }
            var server = new DocumentServer(args[0], port);
            server.Start();
            Console.WriteLine("DocuwareServer listening on " + server.BaseAddress + " with data in " + Path.GetFullPath(args[0]));
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }
    }

    /// <summary>One service path. Every call is dispatched by the operation name at the end of its action.</summary>
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple)]
    public sealed class SoapEndpoint : ISoapEndpoint
    {
        internal static readonly XNamespace Tns = "http://tempuri.org/";
        internal static readonly XNamespace Dc = "http://schemas.datacontract.org/2004/07/DocuWare.WebServices.GAPIFunctionality.DataContracts";
        internal static readonly Dictionary<string, string[]> s_operations = new Dictionary<string, string[]>
        {
            { "DWService", new[] { "IDWService/Login", "IDWService/GetAvailableFileCabinets", "IDWService/Logoff" } },
            { "FileCabinetService", new[] { "IFileCabinetService/Connect", "IFileCabinetService/GetAllFields" } },
            { "DocumentService", new[] { "IDocumentService/OpenNewDocument", "IDocumentService/ModifyMetadata", "IDocumentService/UploadFile",
                                         "IDocumentService/Store", "ISimpleDocumentService/CloseDocument" } },
            { "FilesService", new[] { "IFilesService/OpenFileWrite", "IFilesService/WriteBlock", "IFilesService/CloseFile" } },
        };
        private readonly Archive _archive;
        private readonly string _path;

        public SoapEndpoint(Archive archive, string path)
        {
            _archive = archive;
            _path = path;
        }

        public Message Handle(Message request)
        {
            string action = request.Headers.Action ?? "";
            string operation = action.StartsWith(Tns.NamespaceName) ? action.Substring(Tns.NamespaceName.Length) : action;
            try
            {
                if (!s_operations[_path].Contains(operation))
                    throw new ArchiveFault("Server", "The operation " + action + " is not offered at " + _path + ".");
                XElement body;
                using (var reader = request.GetReaderAtBodyContents())
                    body = (XElement)XNode.ReadFrom(reader);
                XElement result;
                lock (_archive)
                    result = Dispatch(operation.Substring(operation.IndexOf('/') + 1), body);
                return Message.CreateMessage(request.Version, action + "Response", result.CreateReader());
            }
            catch (Exception ex)
            {
                var fault = ex as ArchiveFault ?? new ArchiveFault("Server", ex.Message);
                // Client and Server are SOAP 1.1's own codes; others (RightsException) are the archive's.
                var code = new FaultCode(fault.Code, fault.Code == "Server" || fault.Code == "Client" ? "http://schemas.xmlsoap.org/soap/envelope/" : Dc.NamespaceName);
                return Message.CreateMessage(request.Version, MessageFault.CreateFault(code, new FaultReason(fault.Message)), action + "Fault");
            }
        }

        private XElement Dispatch(string op, XElement body)
        {
            var reply = new XElement(Tns + (op + "Response"));
            XName result = Tns + (op + "Result");
            switch (op)
            {
                case "Login":
                    reply.Add(Session(result, _archive.Login(Text(body, "userName"), Text(body, "password"), Text(body, "organization"))));
                    break;
                case "GetAvailableFileCabinets":
                    reply.Add(new XElement(result, _archive.FileCabinets(SessionId(body, "clientSession"))
                        .Select(n => new XElement(Dc + "FileCabinet", new XElement(Dc + "DBName", n), new XElement(Dc + "Id", n), new XElement(Dc + "Name", n)))));
                    break;
                case "Logoff":
                    _archive.Logoff(SessionId(body, "clientSession"));
                    break;
                case "Connect":
                    var cabinet = body.Element(Tns + "fileCabinet");
                    reply.Add(Session(result, _archive.Connect(SessionId(body, "clientSession"), cabinet == null ? null : Text(cabinet, "DBName"))));
                    break;
                case "GetAllFields":
                    reply.Add(new XElement(result, _archive.Fields(SessionId(body, "fcSession"))
                        .Select(f => new XElement(Dc + "Field", new XElement(Dc + "DbName", f)))));
                    break;
                case "OpenNewDocument":
                    reply.Add(Session(result, _archive.OpenNewDocument(SessionId(body, "fcSession"))));
                    break;
                case "ModifyMetadata":
                    var content = Child(body.Element(Tns + "metaData"), "Content");
                    var entries = content == null ? Enumerable.Empty<XElement>() : content.Elements();
                    _archive.ModifyMetadata(SessionId(body, "docSession"),
                        entries.Select(e => new KeyValuePair<string, string>(Text(Child(e, "Key"), "DbName"),
                                                                             Text(e, "Value"))).ToList());
                    break;
                case "UploadFile":
                    string doc = SessionId(body, "docSession");
                    string file = _archive.UploadFile(doc, int.Parse(Text(body, "sectionID")), Text(body, "fileExtension"));
                    reply.Add(new XElement(result, new XElement(Dc + "SessionID", file),
                        new XElement(Dc + "DocumentSessionID", doc), new XElement(Dc + "FileName", _archive.FileName(file))));
                    break;
                case "OpenFileWrite":
                    var session = body.Element(Tns + "fileSession");
                    _archive.OpenFileWrite(Text(session, "SessionID"));
                    reply.Add(new XElement(Tns + "fileSession", session.Elements()));
                    break;
                case "WriteBlock":
                    _archive.WriteBlock(SessionId(body, "fileSession"), Convert.FromBase64String(Text(body, "bytes") ?? ""), int.Parse(Text(body, "count")));
                    break;
                case "CloseFile":
                    _archive.CloseFile(SessionId(body, "fileSession"));
                    break;
                case "Store":
                    reply.Add(new XElement(result, _archive.Store(SessionId(body, "docSession"))));
                    break;
                case "CloseDocument":
                    _archive.CloseDocument(SessionId(body, "docSession"));
                    break;
            }
            return reply;
        }

        private static XElement Session(XName name, string id)
        {
            return new XElement(name, new XElement(Dc + "SessionID", id));
        }

        /// <summary>The text of the child element with this local name; null where it is absent or nil.</summary>
        private static string Text(XElement parent, string localName)
        {
            var e = parent == null ? null : Child(parent, localName);
            if (e == null || (string)e.Attribute(XNamespace.Get("http://www.w3.org/2001/XMLSchema-instance") + "nil") == "true")
                return null;
            return e.Value;
        }

        /// <summary>The first child element with this local name, in whatever namespace; null where there is none.</summary>
        private static XElement Child(XElement parent, string localName)
        {
            return parent.Elements().FirstOrDefault(x => x.Name.LocalName == localName);
        }

        private static string SessionId(XElement body, string member)
        {
            return Text(body.Element(Tns + member), "SessionID");
        }
    }

    /// <summary>A fault the server answers with: its code (e.g. RightsException) and message.</summary>
    public sealed class ArchiveFault : Exception
    {
        public ArchiveFault(string code, string message) : base(message) { Code = code; }
        public string Code { get; private set; }
    }

    /// <summary>The archive's state: sessions in memory, users, cabinets and stored documents in the data folder.</summary>
    public sealed class Archive
    {
        private sealed class Document
        {
            public string Cabinet;
            public readonly List<KeyValuePair<string, string>> Index = new List<KeyValuePair<string, string>>();
            public readonly SortedDictionary<int, Upload> Files = new SortedDictionary<int, Upload>();
        }

        private sealed class Upload
        {
            public Document Document;
            public int Section;
            public string FileName;
            public MemoryStream Data;
        }

        private readonly string _root;
        private readonly Dictionary<string, string> _clients = new Dictionary<string, string>();   // session -> organization folder
        private readonly Dictionary<string, string> _cabinets = new Dictionary<string, string>();  // session -> cabinet folder
        private readonly Dictionary<string, Document> _documents = new Dictionary<string, Document>();
        private readonly Dictionary<string, Upload> _uploads = new Dictionary<string, Upload>();

        public Archive(string dataFolder)
        {
            _root = Path.GetFullPath(dataFolder);
        }

        public string Login(string user, string password, string organization)
        {
            string org = organization == null ? null : Path.Combine(_root, organization);
            string users = org == null ? null : Path.Combine(org, "users.txt");
            var entry = users != null && File.Exists(users)
                ? File.ReadAllLines(users).Select(l => l.Split(';')).FirstOrDefault(p => p.Length >= 2 && p[0] == user)
                : null;
            if (entry == null)
                throw new ArchiveFault("RightsException", "The user " + user + " is not known in the organization " + organization + ".");
            if (entry[1] != password)
                throw new ArchiveFault("Client", "Invalid DocuWare user password.");
            return NewSession(_clients, org);
        }

        public void Logoff(string client)
        {
            EndSession(_clients, client);
        }

        public IEnumerable<string> FileCabinets(string client)
        {
            return Directory.GetDirectories(Lookup(_clients, client))
                .Where(d => File.Exists(Path.Combine(d, "fields.txt"))).Select(Path.GetFileName).OrderBy(n => n).ToList();
        }

        public string Connect(string client, string dbName)
        {
            if (dbName == null || !FileCabinets(client).Contains(dbName))
                throw new ArchiveFault("Server", "The file cabinet " + dbName + " does not exist.");
            return NewSession(_cabinets, Path.Combine(Lookup(_clients, client), dbName));
        }

        public IEnumerable<string> Fields(string fcSession)
        {
            return ReadFields(Lookup(_cabinets, fcSession));
        }

        private static List<string> ReadFields(string cabinetFolder)
        {
            return File.ReadAllLines(Path.Combine(cabinetFolder, "fields.txt")).Where(l => l.Trim().Length > 0).ToList();
        }

        public string OpenNewDocument(string fcSession)
        {
            return NewSession(_documents, new Document { Cabinet = Lookup(_cabinets, fcSession) });
        }

        public void ModifyMetadata(string docSession, List<KeyValuePair<string, string>> entries)
        {
            var doc = Lookup(_documents, docSession);
            var fields = ReadFields(doc.Cabinet);
            foreach (var entry in entries)
                if (entry.Key == null || !fields.Contains(entry.Key))
                    throw new ArchiveFault("Server", "The field " + (entry.Key ?? "(none)") + " does not exist in the file cabinet.");
            doc.Index.Clear();
            doc.Index.AddRange(entries);
        }

        public string UploadFile(string docSession, int section, string extension)
        {
            var doc = Lookup(_documents, docSession);
            return NewSession(_uploads, new Upload { Document = doc, Section = section, FileName = section + (extension ?? "") });
        }

        public string FileName(string fileSession)
        {
            return Lookup(_uploads, fileSession).FileName;
        }

        public void OpenFileWrite(string fileSession)
        {
            Lookup(_uploads, fileSession).Data = new MemoryStream();
        }

        public void WriteBlock(string fileSession, byte[] bytes, int count)
        {
            var upload = OpenUpload(fileSession);
            if (count < 0 || count > bytes.Length)
                throw new ArchiveFault("Server", "The block holds " + bytes.Length + " bytes, not " + count + ".");
            upload.Data.Write(bytes, 0, count);
        }

        public void CloseFile(string fileSession)
        {
            var upload = OpenUpload(fileSession);
            upload.Document.Files[upload.Section] = upload;
            _uploads.Remove(fileSession);
        }

        /// <summary>Writes the document into its cabinet as the next numbered folder and returns that number.</summary>
        public int Store(string docSession)
        {
            var doc = Lookup(_documents, docSession);
            // This stub keeps a stored document as the next numbered folder of plain files,
            // holding an index.txt and one file per section, under its cabinet folder. A real
            // archive server keeps stored documents in its own storage.
            int number = Directory.GetDirectories(doc.Cabinet).Select(d => { int n; return int.TryParse(Path.GetFileName(d), out n) ? n : 0; })
                .DefaultIfEmpty(0).Max() + 1;
            string folder = Path.Combine(doc.Cabinet, number.ToString());
            Directory.CreateDirectory(folder);
            File.WriteAllLines(Path.Combine(folder, "index.txt"), doc.Index.Select(e => e.Key + ";" + e.Value), new UTF8Encoding(false));
            foreach (Upload file in doc.Files.Values)
                File.WriteAllBytes(Path.Combine(folder, Path.GetFileName(file.FileName)), file.Data.ToArray());
            return number;
        }

        public void CloseDocument(string docSession)
        {
            EndSession(_documents, docSession);
        }

        /// <summary>The upload of this file session, which OpenFileWrite must have opened.</summary>
        private Upload OpenUpload(string fileSession)
        {
            var upload = Lookup(_uploads, fileSession);
            if (upload.Data == null)
                throw new ArchiveFault("Server", "The file is not open for writing.");
            return upload;
        }

        private static string NewSession<T>(Dictionary<string, T> sessions, T value)
        {
            string id = Guid.NewGuid().ToString("N");
            sessions[id] = value;
            return id;
        }

        private static T Lookup<T>(Dictionary<string, T> sessions, string id)
        {
            T value;
            if (id == null || !sessions.TryGetValue(id, out value))
                throw new ArchiveFault("Server", "The session " + id + " is not open.");
            return value;
        }

        private static void EndSession<T>(Dictionary<string, T> sessions, string id)
        {
            Lookup(sessions, id);
            sessions.Remove(id);
        }
    }
}
