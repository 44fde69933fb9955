// Stand-in for Microsoft.Office.Interop.Outlook: the Outlook application with one explorer (its
// selection and command bars), inspectors, mail and other items with their attachments, held in
// memory. Items are saved as plain text files (.msg); attachments are files read in when added.
// The events the add-ins handle are raised as Outlook does (NewInspector, SelectionChange,
// ItemContextMenuDisplay, AttachmentContextMenuDisplay, ContextMenuClose, Inspector Activate/Close).
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Text;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlSaveAsType { olTXT = 0, olRTF = 1, olTemplate = 2, olMSG = 3, olDoc = 4, olHTML = 5, olVCard = 6, olVCal = 7, olICal = 8, olMSGUnicode = 9 }
    public enum OlContextMenu { olItemContextMenu = 0, olViewContextMenu = 1, olFolderContextMenu = 2, olAttachmentContextMenu = 3 }

    public delegate void ApplicationEvents_11_ItemContextMenuDisplayEventHandler(CommandBar CommandBar, Selection Selection);
    public delegate void ApplicationEvents_11_AttachmentContextMenuDisplayEventHandler(CommandBar CommandBar, AttachmentSelection Attachments);
    public delegate void ApplicationEvents_11_ContextMenuCloseEventHandler(OlContextMenu ContextMenu);
    public delegate void ExplorerEvents_10_SelectionChangeEventHandler();
    public delegate void InspectorsEvents_NewInspectorEventHandler(Inspector Inspector);
    public delegate void InspectorEvents_10_ActivateEventHandler();
    public delegate void InspectorEvents_10_CloseEventHandler();

    public class Application
    {
        public Application() { Inspectors = new Inspectors(this); Session = new NameSpace(); }
        public string Name => "Outlook";
        /// <summary>
        /// Settable and "12.0" here; Outlook's Version is read-only and gives the running build.
        /// </summary>
        public string Version { get; set; } = "12.0";
        public Inspectors Inspectors { get; }
        public NameSpace Session { get; }
        public Explorer Explorer { get; set; }
        public Explorer ActiveExplorer() => Explorer;
        public InspectorClass ActiveInspector() => Inspectors.Active;
        public NameSpace GetNamespace(string Type)
        {
            if (Type != "MAPI") throw new ArgumentException("Only MAPI is supported.", nameof(Type));
            return Session;
        }
        public event ApplicationEvents_11_ItemContextMenuDisplayEventHandler ItemContextMenuDisplay;
        public event ApplicationEvents_11_AttachmentContextMenuDisplayEventHandler AttachmentContextMenuDisplay;
        public event ApplicationEvents_11_ContextMenuCloseEventHandler ContextMenuClose;
        // The user right-clicks the explorer's selection: Outlook builds the menu and then closes it.
        public CommandBar ShowItemContextMenu()
        {
            var bar = new CommandBar { Name = "Context Menu" };
            ItemContextMenuDisplay?.Invoke(bar, Explorer.Selection);
            return bar;
        }
        public CommandBar ShowAttachmentContextMenu(AttachmentSelection attachments)
        {
            var bar = new CommandBar { Name = "Context Menu" };
            AttachmentContextMenuDisplay?.Invoke(bar, attachments);
            return bar;
        }
        public void CloseContextMenu(OlContextMenu menu) => ContextMenuClose?.Invoke(menu);
        public object CreateItem(OlItemType itemType)
        {
            switch (itemType)
            {
                case OlItemType.olAppointmentItem: return new AppointmentItem();
                case OlItemType.olContactItem: return new ContactItem();
                case OlItemType.olTaskItem: return new TaskItem();
                // Any other value, even one cast from a number, gives a MailItem here.
                default: return new MailItem();
            }
        }
    }

    public enum OlItemType { olMailItem = 0, olAppointmentItem = 1, olContactItem = 2, olTaskItem = 3 }

    /// <summary>What a program that starts Outlook itself gets: Outlook is not installed on this machine,
    /// so the constructor fails as a missing Outlook does (class not registered).</summary>
    public class ApplicationClass : Application
    {
        public ApplicationClass() { throw new System.Runtime.InteropServices.COMException("Outlook is not installed on this machine.", unchecked((int)0x80040154)); }
    }

    public class NameSpace
    {
        internal static readonly Dictionary<string, OutlookItem> Store = new Dictionary<string, OutlookItem>();
        public string CurrentUserName { get; set; } = Environment.UserName;
        /// <summary>
        /// An unknown entry id gives null here and StoreID is ignored, where Outlook raises an
        /// error; the static store holds every item ever made, for all NameSpace objects.
        /// </summary>
        public object GetItemFromID(string EntryIDItem, object EntryIDStore = null) => Store.TryGetValue(EntryIDItem, out var i) ? i : null;
    }

    public class MAPIFolder
    {
        /// <summary>
        /// Every folder is Inbox in one fixed store here.
        /// </summary>
        public string Name { get; set; } = "Inbox";
        public string StoreID { get; set; } = "STORE0001";
    }

    public class Explorer
    {
        public Explorer()
        {
            // Menu bar with the File popup (id 30002), and the Standard toolbar.
            CommandBars = new CommandBars("Menu Bar", "Standard");
            var file = (CommandBarPopup)CommandBars.Item("Menu Bar").Controls.Add(MsoControlType.msoControlPopup, 30002);
            file.Caption = "&File";
            Selection = new Selection(this);
        }
        public CommandBars CommandBars { get; }
        public Selection Selection { get; }
        public MAPIFolder CurrentFolder { get; } = new MAPIFolder();
        public event ExplorerEvents_10_SelectionChangeEventHandler SelectionChange;
        // The user selects items in the explorer's list.
        public void Select(params object[] items)
        {
            Selection.items.Clear();
            Selection.items.AddRange(items);
            SelectionChange?.Invoke();
        }
    }

    public class Selection : IEnumerable
    {
        internal readonly List<object> items = new List<object>();
        internal Selection(Explorer parent) { Parent = parent; }
        public Explorer Parent { get; }
        public int Count => items.Count;
        [System.Runtime.CompilerServices.IndexerName("_Default")]
        public object this[object Index] => Item(Index);
        public object Item(object Index) => items[Convert.ToInt32(Index) - 1];
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    public class Inspectors : IEnumerable
    {
        readonly Application app;
        readonly List<InspectorClass> items = new List<InspectorClass>();
        internal InspectorClass Active;
        internal Inspectors(Application app) { this.app = app; }
        public int Count => items.Count;
        [System.Runtime.CompilerServices.IndexerName("_Default")]
        public Inspector this[object Index] => items[Convert.ToInt32(Index) - 1];
        public event InspectorsEvents_NewInspectorEventHandler NewInspector;
        // Opens an item in its own window (an inspector), as a double-click does.
        public Inspector Add(object Item)
        {
            var i = new InspectorClass(this, Item);
            items.Add(i);
            NewInspector?.Invoke(i);
            i.Activate();
            return i;
        }
        internal void Closed(InspectorClass i) { items.Remove(i); if (Active == i) Active = items.Count > 0 ? items[items.Count - 1] : null; }
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    // As in Outlook's interop, an inspector has both the method and the event Activate, in two
    // interfaces; Inspector (what add-ins hold with WithEvents) shows the event, InspectorClass
    // (what ActiveInspector returns) the method, so neither name is ambiguous to VB.
    public interface _Inspector
    {
        object CurrentItem { get; }
        CommandBars CommandBars { get; }
        string Caption { get; }
        bool IsWordMail();
        void Activate();
    }
    public interface InspectorEvents_10_Event
    {
        event InspectorEvents_10_ActivateEventHandler Activate;
        event InspectorEvents_10_CloseEventHandler Close;
    }
    public interface Inspector : _Inspector, InspectorEvents_10_Event { new event InspectorEvents_10_ActivateEventHandler Activate; }

    public class InspectorClass : Inspector
    {
        readonly Inspectors owner;
        internal InspectorClass(Inspectors owner, object item)
        {
            this.owner = owner;
            CurrentItem = item;
            CommandBars = new CommandBars("Menu Bar", "Standard");
            var file = (CommandBarPopup)CommandBars.Item("Menu Bar").Controls.Add(MsoControlType.msoControlPopup, 30002);
            file.Caption = "File";
        }
        public object CurrentItem { get; }
        public CommandBars CommandBars { get; }
        /// <summary>
        /// Always ends in " - Message" here, whatever the item's kind; Outlook names the kind, such
        /// as Contact.
        /// </summary>
        public string Caption => ((CurrentItem as OutlookItem)?.Subject ?? "") + " - Message";
        /// <summary>
        /// Always false here; in Outlook it is true when Word edits the item.
        /// </summary>
        public bool IsWordMail() => false;
        InspectorEvents_10_ActivateEventHandler activate;
        InspectorEvents_10_CloseEventHandler close;
        event InspectorEvents_10_ActivateEventHandler InspectorEvents_10_Event.Activate { add { activate += value; } remove { activate -= value; } }
        event InspectorEvents_10_CloseEventHandler InspectorEvents_10_Event.Close { add { close += value; } remove { close -= value; } }
        public void Activate() { owner.Active = this; activate?.Invoke(); }
        void _Inspector.Activate() => Activate();
        event InspectorEvents_10_ActivateEventHandler Inspector.Activate { add { activate += value; } remove { activate -= value; } }
        // The user closes the window: the Close event, then the inspector is gone.
        public void CloseWindow() { close?.Invoke(); owner.Closed(this); }
    }

    public abstract class OutlookItem
    {
        static int lastId;
        protected OutlookItem()
        {
            // The first item gets 000000000001 and enters the store at once; Outlook gives a new
            // item no entry id until it is saved.
            EntryID = "0000" + System.Threading.Interlocked.Increment(ref lastId).ToString("X8");
            NameSpace.Store[EntryID] = this;
        }
        public string EntryID { get; }
        public string Subject { get; set; }
        public string Body { get; set; } = "";
        public DateTime CreationTime { get; set; } = DateTime.Now;
        public MAPIFolder Parent { get; set; } = new MAPIFolder();
        public bool Saved { get; private set; }
        /// <summary>
        /// Only sets Saved, which no later change resets; in Outlook a change makes Saved false
        /// again.
        /// </summary>
        public void Save() { Saved = true; }
        // Written as a plain text message file: the subject, the date and the body.
        public void SaveAs(string Path, object Type = null)
        {
            // Type is ignored: every item is written as this UTF-8 text, where Outlook writes the
            // format Type names.
            File.WriteAllText(Path, "Subject: " + Subject + "\r\nDate: " + ((this as MailItem)?.ReceivedTime ?? CreationTime).ToString("R") + "\r\n\r\n" + Body, Encoding.UTF8);
        }
        /// <summary>
        /// Does nothing here, where Outlook shows the item in an inspector and raises NewInspector.
        /// </summary>
        public void Display(object Modal = null) { }
    }

    public class MailItem : OutlookItem
    {
        public MailItem() { Attachments = new Attachments(this); }
        public DateTime ReceivedTime { get; set; } = DateTime.Now;
        public Attachments Attachments { get; }
        public string To { get; set; } = "";
        public string SenderName { get; set; } = "";
    }
    public class TaskItem : OutlookItem { }
    public class ContactItem : OutlookItem { }
    public class JournalItem : OutlookItem { }
    public class NoteItem : OutlookItem { }
    public class AppointmentItem : OutlookItem { }
    public class Action { public string Name { get; set; } }

    public class Attachments : IEnumerable
    {
        readonly List<Attachment> items = new List<Attachment>();
        internal Attachments(MailItem parent) { Parent = parent; }
        public MailItem Parent { get; }
        public int Count => items.Count;
        [System.Runtime.CompilerServices.IndexerName("_Default")]
        public Attachment this[object Index] => Item(Index);
        public Attachment Item(object Index) => items[Convert.ToInt32(Index) - 1];
        // Attaches a copy of the file at Source.
        public Attachment Add(object Source, object Type = null, object Position = null, object DisplayName = null)
        {
            var path = Convert.ToString(Source);
            // Type, Position and DisplayName are ignored and the file is read whole now; Outlook
            // uses a given DisplayName for a by-value attachment.
            var a = new Attachment(Parent, System.IO.Path.GetFileName(path), File.ReadAllBytes(path)) { Index = items.Count + 1 };
            items.Add(a);
            return a;
        }
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    public class Attachment
    {
        readonly byte[] data;
        internal Attachment(MailItem parent, string fileName, byte[] data) { Parent = parent; FileName = fileName; this.data = data; }
        public MailItem Parent { get; }
        public string FileName { get; }
        public string DisplayName => FileName;
        public int Index { get; internal set; }
        public int Size => data.Length;
        public void SaveAsFile(string Path) => File.WriteAllBytes(Path, data);
    }

    // The attachments the user selected in an open mail.
    public class AttachmentSelection : IEnumerable
    {
        readonly List<Attachment> items;
        public AttachmentSelection(MailItem parent, params Attachment[] selected) { Parent = parent; items = new List<Attachment>(selected); }
        public object Parent { get; }
        public int Count => items.Count;
        [System.Runtime.CompilerServices.IndexerName("_Default")]
        public Attachment this[object Index] => items[Convert.ToInt32(Index) - 1];
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }
}
