// Stand-in for Microsoft.Office.Interop.Outlook's mail item and attachments: Display and Send
// write the message to an .eml file (MIME) in the user's temp folder; a shown message is
// rewritten as it changes.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlAttachmentType { olByValue = 1, olEmbeddeditem = 5 }

    public enum OlImportance { olImportanceNormal = 1 }

    public class _MailItem
    {
        private string to, cc, bcc, subject, body, htmlBody = "", sentOnBehalfOfName;
        private Account sendUsingAccount;

        public _MailItem() { Attachments = new Attachments(this); }

        // Once shown, the message stays open like Outlook's window: later changes rewrite its file.
        public string To { get => to; set { to = value; Refresh(); } }
        public string CC { get => cc; set { cc = value; Refresh(); } }
        public string BCC { get => bcc; set { bcc = value; Refresh(); } }
        public string Subject { get => subject; set { subject = value; Refresh(); } }
        public string Body { get => body; set { body = value; Refresh(); } }
        public string HTMLBody { get => htmlBody; set { htmlBody = value; Refresh(); } }
        public string SentOnBehalfOfName { get => sentOnBehalfOfName; set { sentOnBehalfOfName = value; Refresh(); } }
        public Account SendUsingAccount { get => sendUsingAccount; set { sendUsingAccount = value; Refresh(); } }
        public OlImportance Importance { get; set; } = OlImportance.olImportanceNormal;
        public Attachments Attachments { get; }

        // Where this message is written; the same file is rewritten by each Display or Send.
        internal string FileName { get; private set; }

        public void Display(object modal = null) => Write();

        public void Send() => Write();

        internal void Refresh()
        {
            if (FileName != null) Write();
        }

        private void Write()
        {
            if (FileName == null)
                FileName = Path.Combine(Path.GetTempPath(), "mail-" + DateTime.Now.ToString("yyyyMMdd-HHmmss-fff", CultureInfo.InvariantCulture) + "-" + Guid.NewGuid().ToString("N").Substring(0, 8) + ".eml");
            var boundary = "----=_Part_" + Guid.NewGuid().ToString("N");
            var mime = new StringBuilder();
            void Header(string name, string value)
            {
                if (!string.IsNullOrEmpty(value)) mime.Append(name).Append(": ").Append(value).Append("\r\n");
            }
            Header("From", SendUsingAccount?.SmtpAddress ?? SentOnBehalfOfName);
            Header("To", To);
            Header("Cc", CC);
            Header("Bcc", BCC);
            Header("Subject", Encode(Subject));
            Header("Date", DateTime.Now.ToString("ddd, dd MMM yyyy HH:mm:ss ", CultureInfo.InvariantCulture) + DateTime.Now.ToString("zzz", CultureInfo.InvariantCulture).Replace(":", ""));
            Header("MIME-Version", "1.0");
            Header("Content-Type", "multipart/mixed; boundary=\"" + boundary + "\"");
            mime.Append("\r\n");
            bool html = !string.IsNullOrEmpty(HTMLBody);
            Part(mime, boundary, (html ? "text/html" : "text/plain") + "; charset=utf-8", null, Encoding.UTF8.GetBytes((html ? HTMLBody : Body) ?? ""));
            foreach (var a in Attachments)
                Part(mime, boundary, "application/octet-stream; name=\"" + Encode(a.DisplayName) + "\"",
                    "attachment; filename=\"" + Encode(a.DisplayName) + "\"", a.Content);
            mime.Append("--").Append(boundary).Append("--\r\n");
            File.WriteAllText(FileName, mime.ToString(), Encoding.ASCII);
        }

        private static void Part(StringBuilder mime, string boundary, string contentType, string disposition, byte[] content)
        {
            mime.Append("--").Append(boundary).Append("\r\n");
            mime.Append("Content-Type: ").Append(contentType).Append("\r\n");
            if (disposition != null) mime.Append("Content-Disposition: ").Append(disposition).Append("\r\n");
            mime.Append("Content-Transfer-Encoding: base64\r\n\r\n");
            mime.Append(Convert.ToBase64String(content, Base64FormattingOptions.InsertLineBreaks)).Append("\r\n");
        }

        // Header text outside ASCII goes as an RFC 2047 encoded word.
        private static string Encode(string text) =>
            text == null || text.All(c => c >= ' ' && c < 127) ? text
                : "=?utf-8?B?" + Convert.ToBase64String(Encoding.UTF8.GetBytes(text)) + "?=";
    }

    public class MailItem : _MailItem { }

    public class Attachments : List<Attachment>
    {
        private readonly _MailItem mail;

        internal Attachments(_MailItem mail) { this.mail = mail; }

        public Attachment Add(object source, object type = null, object position = null, object displayName = null)
        {
            var path = Convert.ToString(source, CultureInfo.InvariantCulture);
            // The file is read when attached, as a copy of it goes into the message.
            var attachment = new Attachment { PathName = path, DisplayName = displayName as string ?? Path.GetFileName(path), Content = File.ReadAllBytes(path) };
            base.Add(attachment);
            mail.Refresh();
            return attachment;
        }
    }

    public class Attachment
    {
        internal string PathName;
        internal string DisplayName;
        internal byte[] Content;
    }
}
