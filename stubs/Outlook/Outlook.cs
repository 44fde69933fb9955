// Stand-in for the Outlook object model (Microsoft.Office.Interop.Outlook): the members 002's
// "e-mail as attachment" fallback calls (Application.CreateItem(olMailItem), MailItem.Attachments.Add,
// MailItem.Display). Outlook is not on this machine: starting it fails the way a missing Outlook
// does (a COMException from the ApplicationClass constructor), which the caller reports.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlItemType { olMailItem = 0, olAppointmentItem = 1, olContactItem = 2, olTaskItem = 3 }

    public interface Application
    {
        object CreateItem(OlItemType itemType);
    }

    public class ApplicationClass : Application
    {
        public ApplicationClass()
        {
            throw new COMException("Outlook is not installed on this machine.", unchecked((int)0x80040154));
        }

        public object CreateItem(OlItemType itemType) { return new MailItem(); }
    }

    public class Attachments
    {
        readonly List<string> files = new List<string>();
        public int Count { get { return files.Count; } }
        public object Add(object source) { files.Add(Convert.ToString(source)); return source; }
    }

    public class MailItem
    {
        public MailItem() { Attachments = new Attachments(); }
        public Attachments Attachments { get; private set; }
        public string Subject { get; set; }
        public string Body { get; set; }
        public string To { get; set; }
        public void Display() { Display(false); }
        public void Display(object modal) { }
    }
}
