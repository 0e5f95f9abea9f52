// Stand-in for the MAPI mail controls (MSMAPI32.OCX: MAPISession, MAPIMessages), which need Windows and a
// mail client. Send writes the composed message with its attachments as a MIME file (.eml) into an outbox
// folder: the folder named by the environment variable MAPI_OUTBOX, else <temp>/mapi-outbox.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace MSMAPI
{
    public class MAPISession
    {
        private static int s_lastSessionID;

        /// <summary>
        /// DownLoadMail is only stored here and SignOn never reads it, whereas the MAPI control's
        /// SignOn downloads new messages from the mail server when this property is true.
        /// </summary>
        public bool DownLoadMail { get; set; }
        public bool NewSession { get; set; }
        public int SessionID { get; private set; }

        public void SignOn()
        {
            if (SessionID == 0 || NewSession)
                SessionID = ++s_lastSessionID;
        }

        public void SignOff()
        {
            SessionID = 0;
        }
    }

    public class MAPISessionClass : MAPISession
    {
    }

    public class MAPIMessages
    {
        private readonly List<string> m_attachments = new List<string>();

        public int SessionID { get; set; }
        public string RecipDisplayName { get; set; }
        public string MsgSubject { get; set; }
        public string MsgNoteText { get; set; }
        public int AttachmentIndex { get; set; }
        public int AttachmentPosition { get; set; }

        public string AttachmentPathName
        {
            get { return AttachmentIndex < m_attachments.Count ? m_attachments[AttachmentIndex] : ""; }
            set
            {
                while (m_attachments.Count <= AttachmentIndex) m_attachments.Add(null);
                m_attachments[AttachmentIndex] = value;
            }
        }

        public static string OutboxFolder
        {
            get { return Environment.GetEnvironmentVariable("MAPI_OUTBOX") ?? Path.Combine(Path.GetTempPath(), "mapi-outbox"); }
        }

        public void Compose()
        {
            RecipDisplayName = MsgSubject = MsgNoteText = "";
            AttachmentIndex = AttachmentPosition = 0;
            m_attachments.Clear();
        }

        // vDialog would show the mail client's compose window; here the message goes to the outbox as it is.
        public void Send(bool vDialog)
        {
            if (SessionID == 0)
                throw new System.Runtime.InteropServices.COMException("MAPI: no session signed on");
            string boundary = "=_" + Guid.NewGuid().ToString("N");
            var mime = new StringBuilder();
            mime.Append("To: ").Append(RecipDisplayName).Append("\r\n");
            mime.Append("Subject: ").Append(MsgSubject).Append("\r\n");
            mime.Append("Date: ").Append(DateTime.Now.ToString("r")).Append("\r\n");
            mime.Append("MIME-Version: 1.0\r\nContent-Type: multipart/mixed; boundary=\"").Append(boundary).Append("\"\r\n\r\n");
            mime.Append("--").Append(boundary).Append("\r\nContent-Type: text/plain; charset=utf-8\r\n\r\n");
            mime.Append(MsgNoteText).Append("\r\n");
            foreach (string path in m_attachments)
            {
                if (string.IsNullOrEmpty(path)) continue;
                mime.Append("--").Append(boundary).Append("\r\nContent-Type: application/octet-stream; name=\"")
                    .Append(Path.GetFileName(path)).Append("\"\r\nContent-Transfer-Encoding: base64\r\nContent-Disposition: attachment; filename=\"")
                    .Append(Path.GetFileName(path)).Append("\"\r\n\r\n")
                    .Append(Convert.ToBase64String(File.ReadAllBytes(path), Base64FormattingOptions.InsertLineBreaks)).Append("\r\n");
            }
            mime.Append("--").Append(boundary).Append("--\r\n");
            Directory.CreateDirectory(OutboxFolder);
            File.WriteAllText(Path.Combine(OutboxFolder, DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + ".eml"), mime.ToString());
        }
    }

    public class MAPIMessagesClass : MAPIMessages
    {
    }
}
