// Stand-in for the vendor's language-list web service Sceye_DB_Service/Service.asmx (SOAP 1.1), which 011
// (Form2.gLanguage_QueryServerLanguageList, through its client AlriRio.SceyeDBService.Service) asks which
// languages it offers a language file for. It listens on http://127.0.0.1:<port>/Sceye_DB_Service/Service.asmx
// and answers GetLanguageList with the names of the *.lng files in its language folder (by default the
// "languages" folder beside it, which holds German.lng and English.lng). The password is not checked.
// Run: mono Sceye_DB_Service.exe <port> [languageFolder]  (stop it by ending the process), or in-process:
// new LanguageService(languageFolder, port).Start() ... Dispose(). Point 011's setting AlriRio_SceyeDBService_Service
// at its Address.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml.Linq;

namespace Sceye_DB_Service
{
    public sealed class LanguageService : IDisposable
    {
        static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        static readonly XNamespace Ns = "http://www.vendor.example/Sceye_DB_Service";
        readonly string _languageFolder;
        readonly HttpListener _listener = new HttpListener();

        public LanguageService(string languageFolder, int port)
        {
            _languageFolder = languageFolder;
            string prefix = "http://127.0.0.1:" + port + "/Sceye_DB_Service/";
            Address = prefix + "Service.asmx";
            _listener.Prefixes.Add(prefix);
        }

        public string Address { get; private set; }

        public void Start()
        {
            _listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        public void Dispose() { _listener.Close(); }

        /// <summary>The languages offered: the names of the language files, sorted.</summary>
        public string[] GetLanguageList()
        {
            return Directory.GetFiles(_languageFolder, "*.lng").Select(f => Path.GetFileNameWithoutExtension(f)).OrderBy(n => n, StringComparer.OrdinalIgnoreCase).ToArray();
        }

        void Serve()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = _listener.GetContext(); }
                catch (Exception) { return; }   // closed
                XElement answer;
                int status = 200;
                try
                {
                    XDocument request;
                    using (var reader = new StreamReader(ctx.Request.InputStream, Encoding.UTF8)) request = XDocument.Load(reader);
                    XElement call = request.Root.Element(Soap + "Body").Elements().First();
                    if (call.Name != Ns + "GetLanguageList") throw new InvalidOperationException("Unknown operation " + call.Name.LocalName);
                    answer = new XElement(Ns + "GetLanguageListResponse",
                        new XElement(Ns + "aLanguageList", GetLanguageList().Select(n => new XElement(Ns + "string", n))));
                }
                catch (Exception ex)
                {
                    status = 500;
                    answer = new XElement(Soap + "Fault", new XElement("faultcode", "soap:Client"), new XElement("faultstring", ex.Message));
                }
                var envelope = new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap), new XElement(Soap + "Body", answer));
                byte[] body = Encoding.UTF8.GetBytes("<?xml version=\"1.0\" encoding=\"utf-8\"?>" + envelope.ToString(SaveOptions.DisableFormatting));
                ctx.Response.StatusCode = status;
                ctx.Response.ContentType = "text/xml; charset=utf-8";
                ctx.Response.ContentLength64 = body.Length;
                ctx.Response.OutputStream.Write(body, 0, body.Length);
                ctx.Response.Close();
            }
        }

        public static int Main(string[] args)
        {
            int port;
            if (args.Length < 1 || !int.TryParse(args[0], out port))
            {
                Console.Error.WriteLine("usage: Sceye_DB_Service.exe <port> [languageFolder]");
                return 2;
            }
            string folder = args.Length > 1 ? args[1] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "languages");
            var service = new LanguageService(folder, port);
            service.Start();
            Console.WriteLine("Sceye_DB_Service listening on " + service.Address + " with the languages of " + Path.GetFullPath(folder));
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }
    }
}
