// Stand-in for Redemption (Outlook "safe" item wrappers, MAPIUtils, SafeCurrentUser,
// SafeInspector): with no Outlook security prompts to avoid here, each Safe*Item hands on to the
// Outlook item it wraps (the Outlook stand-in); MAPIUtils finds items by entry id in its store.
using System;
using System.Runtime.InteropServices;
using Outlook = Microsoft.Office.Interop.Outlook;

namespace Redemption
{
    public class SafeItem
    {
        public object Item { get; set; }
        Outlook.OutlookItem It => (Outlook.OutlookItem)Item;
        public string Subject => It.Subject;
        public string EntryID => It.EntryID;
        public object Parent => It.Parent;
        public string Body => It.Body;
        public void SaveAs(string Path, object Type = null) => It.SaveAs(Path, Type);
    }
    public class SafeMailItem : SafeItem
    {
        public Outlook.Attachments Attachments => ((Outlook.MailItem)Item).Attachments;
    }
    public class SafePostItem : SafeItem { }
    public class SafeTaskItem : SafeItem { }
    public class SafeJournalItem : SafeItem { }
    public class SafeContactItem : SafeItem { }
    public class SafeAppointmentItem : SafeItem { }

    public class MessageItem
    {
        readonly Outlook.MailItem mail;
        internal MessageItem(Outlook.MailItem mail) { this.mail = mail; }
        public Outlook.Attachments Attachments => mail.Attachments;
        public string Subject => mail.Subject;
    }

    public class MAPIUtils
    {
        public MessageItem GetItemFromID(string EntryID, object StoreID = null)
        {
            var item = new Outlook.NameSpace().GetItemFromID(EntryID, StoreID) as Outlook.MailItem;
            if (item == null) throw new COMException("The message could not be found: " + EntryID);
            return new MessageItem(item);
        }
    }

    public class SafeCurrentUser
    {
        public string Name => new Outlook.NameSpace().CurrentUserName;
    }

    [ProgId("Redemption.SafeInspector")]
    public class SafeInspector
    {
        public object Item { get; set; }
        // No Word mail editor in this host.
        public object WordEditor => null;
    }
}
