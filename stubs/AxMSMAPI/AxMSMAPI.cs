// Stand-in for the MAPI ActiveX controls (AxMSMAPI.AxMAPISession / AxMAPIMessages, MSMAPI32.OCX)
// that frmMain hosts for "e-mail as attachment". There is no MAPI mail client here: a session is
// a number; Compose starts a message, attachments are collected by index, and Send writes the
// message as an RFC 822 .eml file (with the attachments) into the temp folder "Melranex Mail".
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace AxMSMAPI
{
    public class AxMAPISession : Control, ISupportInitialize
    {
        static int lastSession;
        public AxHost.State OcxState { get; set; }
        public int SessionID { get; private set; }
        public void SignOn() { if (SessionID == 0) SessionID = System.Threading.Interlocked.Increment(ref lastSession); }
        public void SignOff() { SessionID = 0; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class AxMAPIMessages : Control, ISupportInitialize
    {
        readonly SortedDictionary<int, string> attachments = new SortedDictionary<int, string>();
        public AxHost.State OcxState { get; set; }
        public int SessionID { get; set; }
        public int AttachmentIndex { get; set; }
        public string MsgSubject { get; set; }
        public string MsgNoteText { get; set; }
        public string RecipDisplayName { get; set; }
        public string LastSentFile { get; private set; }

        public string AttachmentPathName
        {
            get { string p; return attachments.TryGetValue(AttachmentIndex, out p) ? p : ""; }
            set { attachments[AttachmentIndex] = value; }
        }

        public void Compose()
        {
            if (SessionID == 0) throw new InvalidOperationException("MAPI: no session (error 32002)");
            attachments.Clear(); AttachmentIndex = 0; MsgSubject = ""; MsgNoteText = "";
        }

        /// <summary>
        /// vDialog is ignored and nothing reaches a mail client, so no compose window ever opens.
        /// The MAPI control instead hands the message to the mail client and shows its compose
        /// window when vDialog is true.
        /// </summary>
        public void Send(object vDialog)
        {
            if (SessionID == 0) throw new InvalidOperationException("MAPI: no session (error 32002)");
            string dir = Path.Combine(Path.GetTempPath(), "Melranex Mail");
            Directory.CreateDirectory(dir);
            string file = Path.Combine(dir, DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + ".eml");
            string boundary = "----=_Part_" + Guid.NewGuid().ToString("N");
            var sb = new StringBuilder();
            sb.Append("To: ").Append(RecipDisplayName ?? "").Append("\r\n");
            sb.Append("Subject: ").Append(MsgSubject ?? "").Append("\r\n");
            sb.Append("MIME-Version: 1.0\r\nContent-Type: multipart/mixed; boundary=\"").Append(boundary).Append("\"\r\n\r\n");
            sb.Append("--").Append(boundary).Append("\r\nContent-Type: text/plain; charset=utf-8\r\n\r\n").Append(MsgNoteText ?? "").Append("\r\n");
            foreach (var a in attachments.Values)
            {
                if (!File.Exists(a)) continue;
                sb.Append("--").Append(boundary).Append("\r\nContent-Type: application/octet-stream; name=\"").Append(Path.GetFileName(a))
                  .Append("\"\r\nContent-Transfer-Encoding: base64\r\nContent-Disposition: attachment; filename=\"").Append(Path.GetFileName(a)).Append("\"\r\n\r\n")
                  .Append(Convert.ToBase64String(File.ReadAllBytes(a), Base64FormattingOptions.InsertLineBreaks)).Append("\r\n");
            }
            sb.Append("--").Append(boundary).Append("--\r\n");
            File.WriteAllText(file, sb.ToString());
            LastSentFile = file;
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
