// Stand-in for Microsoft.Office.Interop.Excel: the Excel application object, its workbooks and
// windows, with the application events the add-ins handle (WorkbookOpen, WorkbookActivate,
// WorkbookBeforeClose, WindowActivate, WindowDeactivate), raised as Excel does. Close asks to save a
// changed file (Saved False) unless SaveChanges says.
using System;
using System.Runtime.InteropServices;
using Microsoft.Office.Core;
using OfficeStandIn;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlSaveAsAccessMode { xlExclusive = 3, xlNoChange = 1, xlShared = 2 }
    public delegate void AppEvents_WorkbookOpenEventHandler(Workbook Wb);
    public delegate void AppEvents_WorkbookActivateEventHandler(Workbook Wb);
    public delegate void AppEvents_WorkbookBeforeCloseEventHandler(Workbook Wb, ref bool Cancel);
    public delegate void AppEvents_WindowActivateEventHandler(Workbook Wb, Window Wn);
    public delegate void AppEvents_WindowDeactivateEventHandler(Workbook Wb, Window Wn);

    public class Application
    {
        public Application() { Workbooks = new Workbooks(this); }
        public string Name => "Microsoft Excel";
        /// <summary>
        /// Version defaults to a fixed 12.0 and can be set in this stub, unlike Excel, where it is
        /// read-only and reports the running version.
        /// </summary>
        public string Version { get; set; } = "12.0";
        public bool DisplayAlerts { get; set; } = true;
        public Workbooks Workbooks { get; }
        public CommandBars CommandBars { get; } = new CommandBars("Worksheet Menu Bar", "File", "Standard");
        public Workbook ActiveWorkbook => Workbooks.Active;
        public event AppEvents_WorkbookOpenEventHandler WorkbookOpen;
        public event AppEvents_WorkbookActivateEventHandler WorkbookActivate;
        public event AppEvents_WorkbookBeforeCloseEventHandler WorkbookBeforeClose;
        public event AppEvents_WindowActivateEventHandler WindowActivate;
        public event AppEvents_WindowDeactivateEventHandler WindowDeactivate;
        internal void RaiseOpen(Workbook w) => WorkbookOpen?.Invoke(w);
        internal bool RaiseBeforeClose(Workbook w) { bool c = false; WorkbookBeforeClose?.Invoke(w, ref c); return c; }
        internal void Switch(Workbook w)
        {
            var old = Workbooks.Active;
            if (old == w) return;
            if (old != null) WindowDeactivate?.Invoke(old, old.Window);
            Workbooks.Active = w;
            if (w == null) return;
            WorkbookActivate?.Invoke(w);
            WindowActivate?.Invoke(w, w.Window);
        }
    }

    public class Window
    {
        internal Window(Workbook w) { Workbook = w; }
        public Workbook Workbook { get; }
        public string Caption => Workbook.Name;
    }

    public class Workbooks : HostFiles<Workbook>
    {
        readonly Application app;
        internal Workbooks(Application app) { this.app = app; }
        public Workbook Add(object Template = null)
        {
            // Template is ignored in this stub, so every new workbook is blank, whereas Excel
            // builds the new workbook from a given template.
            var w = new Workbook(app, null, "Book" + (++untitled));
            Items.Add(w);
            app.Switch(w);
            return w;
        }
        public Workbook Open(string Filename, object UpdateLinks = null, object ReadOnly = null, object Format = null, object Password = null)
        {
            var w = new Workbook(app, System.IO.Path.GetFullPath(Filename), null) { ReadOnly = Opt.True(ReadOnly) };
            Items.Add(w);
            app.RaiseOpen(w);
            app.Switch(w);
            return w;
        }
    }

    public class Workbook : HostFile
    {
        readonly Application app;
        internal Workbook(Application app, string fullName, string untitled) : base(fullName, untitled) { this.app = app; Window = new Window(this); }
        internal Window Window { get; }
        public Application Application => app;
        public void Activate() => app.Switch(this);
        public void SaveAs(object Filename = null, object FileFormat = null, object Password = null, object WriteResPassword = null,
            object ReadOnlyRecommended = null, object CreateBackup = null, XlSaveAsAccessMode AccessMode = XlSaveAsAccessMode.xlNoChange,
            object ConflictResolution = null, object AddToMru = null)
        {
            // Only the file name is used in this stub: FileFormat, passwords and the other options
            // are ignored and the bytes are written as held, whereas Excel honors them.
            WriteTo(Convert.ToString(Filename));
        }
        public void Close(object SaveChanges = null, object Filename = null, object RouteWorkbook = null)
        {
            if (!app.Workbooks.Items.Contains(this)) return;
            if (app.RaiseBeforeClose(this)) return;
            // A changed workbook: SaveChanges True saves, False drops the changes; omitted, Excel asks.
            if (!SettleChanges(Opt.Given(SaveChanges) ? Convert.ToBoolean(SaveChanges) : (bool?)null, app.DisplayAlerts,
                "Do you want to save the changes you made to '" + Name + "'?", "Microsoft Excel")) return;
            bool wasActive = app.Workbooks.Active == this;
            app.Workbooks.Drop(this);
            if (wasActive && app.Workbooks.Active != null) { var next = app.Workbooks.Active; app.Workbooks.Active = null; app.Switch(next); }
        }
    }
}
