// Stand-in for Microsoft.Office.Interop.PowerPoint: the PowerPoint application object, its
// presentations and document windows, with the application events PresentationOpen,
// PresentationBeforeClose and WindowActivate, raised as PowerPoint does.
using System;
using Microsoft.Office.Core;
using OfficeStandIn;

namespace Microsoft.Office.Interop.PowerPoint
{
    public enum PpSaveAsFileType { ppSaveAsPresentation = 1, ppSaveAsDefault = 11, ppSaveAsOpenXMLPresentation = 24 }
    public delegate void EApplication_PresentationOpenEventHandler(Presentation Pres);
    public delegate void EApplication_PresentationBeforeCloseEventHandler(Presentation Pres, ref bool Cancel);
    public delegate void EApplication_WindowActivateEventHandler(Presentation Pres, DocumentWindow Wn);

    public class Application
    {
        public Application() { Presentations = new Presentations(this); }
        public string Name => "Microsoft PowerPoint";
        public string Version { get; set; } = "12.0";
        public Presentations Presentations { get; }
        public CommandBars CommandBars { get; } = new CommandBars("Menu Bar", "File", "Standard");
        public Presentation ActivePresentation => Presentations.Active;
        public event EApplication_PresentationOpenEventHandler PresentationOpen;
        public event EApplication_PresentationBeforeCloseEventHandler PresentationBeforeClose;
        public event EApplication_WindowActivateEventHandler WindowActivate;
        internal void RaiseOpen(Presentation p) => PresentationOpen?.Invoke(p);
        internal bool RaiseBeforeClose(Presentation p) { bool c = false; PresentationBeforeClose?.Invoke(p, ref c); return c; }
        internal void RaiseWindowActivate(Presentation p) => WindowActivate?.Invoke(p, p.Window);
    }

    public class DocumentWindow
    {
        internal DocumentWindow(Presentation p) { Presentation = p; }
        public Presentation Presentation { get; }
    }

    public class Presentations : HostFiles<Presentation>
    {
        readonly Application app;
        internal Presentations(Application app) { this.app = app; }
        public Presentation Add(MsoTriState WithWindow = MsoTriState.msoTrue)
        {
            // Raises no event here, where PowerPoint raises NewPresentation.
            var p = new Presentation(app, null, "Presentation" + (++untitled));
            Items.Add(p);
            p.Activate();
            return p;
        }
        // Untitled opens a copy of the file with no name on disk (its name without extension).
        public Presentation Open(string FileName, MsoTriState ReadOnly = MsoTriState.msoFalse, MsoTriState Untitled = MsoTriState.msoFalse, MsoTriState WithWindow = MsoTriState.msoTrue)
        {
            var full = System.IO.Path.GetFullPath(FileName);
            Presentation p = new Presentation(app, full, null) { ReadOnly = ReadOnly == MsoTriState.msoTrue };
            if (Untitled == MsoTriState.msoTrue)
            {
                p = new Presentation(app, null, System.IO.Path.GetFileNameWithoutExtension(full)) { Content = p.Content };
            }
            Items.Add(p);
            app.RaiseOpen(p);
            // Raised even when WithWindow is msoFalse, since the argument is ignored; PowerPoint
            // opens such a presentation with no window to activate.
            p.Activate();
            return p;
        }
    }

    public class Presentation : HostFile
    {
        readonly Application app;
        internal Presentation(Application app, string fullName, string untitled) : base(fullName, untitled) { this.app = app; Window = new DocumentWindow(this); }
        internal DocumentWindow Window { get; }
        public Application Application => app;
        public void Activate()
        {
            app.Presentations.Active = this;
            app.RaiseWindowActivate(this);
        }
        public void SaveAs(string FileName, PpSaveAsFileType FileFormat = PpSaveAsFileType.ppSaveAsDefault, MsoTriState EmbedTrueTypeFonts = MsoTriState.msoTriStateMixed)
        {
            // FileFormat and EmbedTrueTypeFonts are ignored: the bytes held are written as they
            // are, where PowerPoint converts to the format asked for.
            WriteTo(FileName);
        }
        public void Close()
        {
            if (!app.Presentations.Items.Contains(this)) return;
            if (app.RaiseBeforeClose(this)) return;
            app.Presentations.Drop(this);
        }
    }
}
