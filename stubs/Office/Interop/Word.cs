// Stand-in for Microsoft.Office.Interop.Word: the Word application object, its documents and
// windows, with the application events the add-ins handle (DocumentOpen, DocumentBeforeClose,
// WindowActivate, Quit). Documents.Open/Add, Document.Activate/Close raise them as Word does. Close
// asks to save a changed file (Saved False) unless SaveChanges says.
using System;
using System.Runtime.InteropServices;
using Microsoft.Office.Core;
using OfficeStandIn;

namespace Microsoft.Office.Interop.Word
{
    public enum WdSaveOptions { wdDoNotSaveChanges = 0, wdSaveChanges = -1, wdPromptToSaveChanges = -2 }
    public delegate void ApplicationEvents4_DocumentOpenEventHandler(Document Doc);
    public delegate void ApplicationEvents4_DocumentBeforeCloseEventHandler(Document Doc, ref bool Cancel);
    public delegate void ApplicationEvents4_WindowActivateEventHandler(Document Doc, Window Wn);
    public delegate void ApplicationEvents4_QuitEventHandler();

    public class Application
    {
        public Application() { Documents = new Documents(this); }
        public string Name => "Microsoft Word";
        /// <summary>
        /// Version defaults to a fixed 12.0 and can be set in this stub, unlike Word, where it is
        /// read-only and reports the running version.
        /// </summary>
        public string Version { get; set; } = "12.0";
        public bool DisplayAlerts { get; set; } = true;
        public Documents Documents { get; }
        public CommandBars CommandBars { get; } = new CommandBars("Menu Bar", "File", "Standard");
        public Document ActiveDocument => Documents.Active ?? throw new COMException("This command is not available because no document is open.");
        public event ApplicationEvents4_DocumentOpenEventHandler DocumentOpen;
        public event ApplicationEvents4_DocumentBeforeCloseEventHandler DocumentBeforeClose;
        public event ApplicationEvents4_WindowActivateEventHandler WindowActivate;
        public event ApplicationEvents4_QuitEventHandler Quit;
        // The user closes Word.
        public void Exit() => Quit?.Invoke();
        internal void RaiseOpen(Document d) => DocumentOpen?.Invoke(d);
        internal bool RaiseBeforeClose(Document d) { bool c = false; DocumentBeforeClose?.Invoke(d, ref c); return c; }
        internal void RaiseWindowActivate(Document d) => WindowActivate?.Invoke(d, d.ActiveWindow);
    }

    public class Window
    {
        internal Window(Document d) { Document = d; }
        public Document Document { get; }
        public string Caption => Document.Name;
    }

    public class Documents : HostFiles<Document>
    {
        readonly Application app;
        internal Documents(Application app) { this.app = app; }
        public Document Add(object Template = null, object NewTemplate = null, object DocumentType = null, object Visible = null)
        {
            // Template and DocumentType are ignored in this stub, so every new document is blank,
            // whereas Word builds a new document from a given template.
            var d = new Document(app, null, "Document" + (++untitled));
            Items.Add(d);
            d.Activate();
            return d;
        }
        public Document Open(object FileName, object ConfirmConversions = null, object ReadOnly = null, object AddToRecentFiles = null)
        {
            var d = new Document(app, System.IO.Path.GetFullPath(Convert.ToString(FileName)), null) { ReadOnly = Opt.True(ReadOnly) };
            Items.Add(d);
            app.RaiseOpen(d);
            d.Activate();
            return d;
        }
    }

    public class Document : HostFile
    {
        readonly Application app;
        internal Document(Application app, string fullName, string untitled) : base(fullName, untitled) { this.app = app; ActiveWindow = new Window(this); }
        public Window ActiveWindow { get; }
        public int Kind => 0;
        public Application Application => app;
        public void Activate()
        {
            app.Documents.Active = this;
            app.RaiseWindowActivate(this);
        }
        public void SaveAs(object FileName = null, object FileFormat = null, object LockComments = null, object Password = null)
        {
            // Only the file name is used in this stub: FileFormat and Password are ignored and the
            // bytes are written as held, whereas Word honors them.
            WriteTo(Convert.ToString(FileName));
        }
        public void Close(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            if (!app.Documents.Items.Contains(this)) return;
            if (app.RaiseBeforeClose(this)) return;
            // A changed document: wdSaveChanges saves, wdDoNotSaveChanges drops the changes;
            // omitted or wdPromptToSaveChanges, Word asks.
            int how = Opt.Given(SaveChanges) ? Convert.ToInt32(SaveChanges) : (int)WdSaveOptions.wdPromptToSaveChanges;
            if (!SettleChanges(how == (int)WdSaveOptions.wdPromptToSaveChanges ? (bool?)null : how != (int)WdSaveOptions.wdDoNotSaveChanges,
                app.DisplayAlerts, "Do you want to save the changes to " + Name + "?", "Microsoft Word")) return;
            app.Documents.Drop(this);
        }
    }
}
