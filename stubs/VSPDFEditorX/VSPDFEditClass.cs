// Stand-in for the VSPDFEditorX PDF viewer/editor ActiveX control (coclass VSPDFEditClass,
// CLSID {89F968A1-DBAC-4807-9B3C-405A55E4A279}, interface IVSPDFEdit, events IVSPDFEditEvents),
// which is not to be had here. The document work (load, save, insert pages of another PDF, extract,
// delete, move, rotate, page size, crop, document properties) hands on to PDFsharp through
// VSPDFDocClass. Showing a page is plain: a white page of the right proportions with its number; printing
// prints such pages on the printer. Page text and text search hand on to PdfPig; a design stamp is placed
// where the page is clicked next, as a rubber stamp annotation (PDFsharp).
// The other interactive drawing and annotation tools and the clipboard have nothing to work on in a plain
// view and do nothing; the activation code is never accepted.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using PdfSharp.Pdf;
using PdfSharp.Pdf.Annotations;
using PdfSharp.Pdf.IO;

namespace VSPDFEditorX
{
    [Guid("89F968A1-DBAC-4807-9B3C-405A55E4A279"), ClassInterface(ClassInterfaceType.None), ComVisible(true)]
    public partial class VSPDFEditClass : IVSPDFEdit, VSPDFEdit, IConnectionPointContainer, IConnectionPoint
    {
        private readonly VSPDFDocClass doc = new VSPDFDocClass();
        private readonly VSPDFPrinterClass printerObj;
        private readonly Dictionary<int, IVSPDFEditEvents> sinks = new Dictionary<int, IVSPDFEditEvents>();
        private int nextCookie = 1;
        private int currentPage;
        private int zoom = 100;
        private int updates;
        private RectangleF pageArea;                // where PaintView last drew the current page
        private PdfRubberStampAnnotation stamp;     // the design stamp the next click on the page places
        private string findWhat;                    // the last place findText found: text, page, index
        private int findPage, findAt;

        /// <summary>Raised when what the view shows has changed (the host repaints).</summary>
        public event EventHandler ViewChanged;

        public VSPDFEditClass()
        {
            printerObj = new VSPDFPrinterClass(this);
            Enabled = true;
            Visible = true;
            Color = 0xFFFFFF;
            ZoomMode = TxVSZoomMode.zmFitPage;
            DefaultZoomMode = TxVSZoomMode.zmFitPage;
            enableHyperlinks = true;
            enablePopupWindows = true;
            enableDefaultShortcuts = true;
            HandleSize = 6;
            UndoSteps = 0;
            TextSelection = "";
            sinks.Add(0, new DelegateSink(this));
        }

        internal VSPDFDocClass Doc { get { return doc; } }

        private void Changed_View()
        {
            if (updates == 0 && ViewChanged != null) ViewChanged(this, EventArgs.Empty);
        }

        private void Fire(Action<IVSPDFEditEvents> call)
        {
            foreach (IVSPDFEditEvents sink in new List<IVSPDFEditEvents>(sinks.Values)) call(sink);
        }

        private void GoTo(int page)
        {
            int n = doc.getPageCount();
            int target = n == 0 ? 0 : Math.Max(1, Math.Min(n, page));
            bool moved = target != currentPage;
            currentPage = target;
            Changed_View();
            if (moved) Fire(s => s.OnPageChange());
        }

        private void AfterPagesChanged(int keepPage)
        {
            doc.Modified = true;
            GoTo(keepPage);
        }

        // ---- document ---------------------------------------------------------------------------------
        /// <summary>Opens a PDF: 0 when it opened, else a TxVSPDFError code. An encrypted file opened with a
        /// wrong or no password asks the OnOpenPassword handlers once for the password.</summary>
        public virtual int Load(string name, string Password)
        {
            if (!File.Exists(name)) return (int)TxVSPDFError.errFileNotFound;
            try
            {
                try
                {
                    doc.Load(name, Password);
                }
                catch (PdfReaderException)
                {
                    string pw = Password ?? "";
                    bool cancel = false;
                    Fire(s => s.OnOpenPassword(ref pw, ref cancel));
                    if (cancel) return (int)TxVSPDFError.errPassword;
                    doc.Load(name, pw);
                }
            }
            catch (PdfReaderException)
            {
                return (int)TxVSPDFError.errPassword;
            }
            catch (Exception)
            {
                return (int)TxVSPDFError.errBadFile;
            }
            currentPage = 0;
            GoTo(1);
            return (int)TxVSPDFError.errNone;
        }

        public virtual bool IsPasswordOK(string Filename, string Password)
        {
            try
            {
                VSPDFDocClass.Open(Filename, Password, PdfDocumentOpenMode.InformationOnly);
                return true;
            }
            catch (PdfReaderException)
            {
                return false;
            }
        }

        public virtual void New()
        {
            doc.Reset();
            currentPage = 0;
            Changed_View();
        }

        public virtual void Clear() { New(); }
        public virtual VSPDFDoc getPdfDocument() { return doc; }

        public virtual bool Save(string Filename)
        {
            Fire(s => s.OnBeforeSaveDocument());
            int page = currentPage;
            doc.SaveTo(Filename);
            currentPage = Math.Min(page, doc.getPageCount());
            return true;
        }

        public virtual void SaveEx(string Filename, TxVSPDFSaveMode mode) { Save(Filename); }

        public virtual string getAuthor() { return doc.Document.Info.Author; }
        public virtual string getTitle() { return doc.Document.Info.Title; }
        public virtual string getKeywords() { return doc.Document.Info.Keywords; }
        public virtual string getSubject() { return doc.Document.Info.Subject; }
        public virtual string getProducer() { return doc.Document.Info.Producer; }
        public virtual string getCreator() { return doc.Document.Info.Creator; }

        // ---- pages ------------------------------------------------------------------------------------
        public virtual void navigate(TxVSPDFPageNavigation Navigation)
        {
            switch (Navigation)
            {
                case TxVSPDFPageNavigation.pnFirstPage: GoTo(1); break;
                case TxVSPDFPageNavigation.pnPrevPage: GoTo(currentPage - 1); break;
                case TxVSPDFPageNavigation.pnNextPage: GoTo(currentPage + 1); break;
                case TxVSPDFPageNavigation.pnLastPage: GoTo(doc.getPageCount()); break;
            }
        }

        /// <summary>Puts pages of another PDF into this one at the given place (see TxVSPDFInsertPagesPosition).</summary>
        public virtual void insertPagesFromPDF(string Filename, string Password, string PagesRange, TxVSPDFInsertPagesPosition insertPos)
        {
            PdfDocument source = VSPDFDocClass.Open(Filename, Password, PdfDocumentOpenMode.Import);
            List<int> pages = VSPDFDocClass.ParseRange(PagesRange, source.PageCount);
            int count = doc.getPageCount();
            int at;
            switch (insertPos)
            {
                case TxVSPDFInsertPagesPosition.VSPDFInsertPagesBeforeStart: at = 0; break;
                case TxVSPDFInsertPagesPosition.VSPDFInsertPagesAfterStart: at = Math.Min(1, count); break;
                case TxVSPDFInsertPagesPosition.VSPDFInsertPagesBeforeEnd: at = Math.Max(0, count - 1); break;
                case TxVSPDFInsertPagesPosition.VSPDFInsertPagesAtEnd: at = count; break;
                case TxVSPDFInsertPagesPosition.VSPDFInsertPagesBeforeMiddle: at = Math.Max(0, currentPage - 1); break;
                default: at = currentPage; break;
            }
            doc.InsertFrom(source, pages, at);
            AfterPagesChanged(currentPage == 0 ? 1 : currentPage);
        }

        /// <summary>Writes the pages of the range (e.g. "2-3") to a new PDF file; this document is unchanged.</summary>
        public virtual void extractPagesToFile(string Filename, string PagesRange)
        {
            PdfDocument source = doc.ForImport();
            PdfDocument target = new PdfDocument();
            foreach (int p in VSPDFDocClass.ParseRange(PagesRange, source.PageCount))
                target.AddPage(source.Pages[p - 1]);
            target.Save(Filename);
        }

        public virtual void deletePage(int index) { deletePages(index, 1); }

        public virtual void deletePages(int index, int count)
        {
            doc.deletePages(index, count);
            AfterPagesChanged(currentPage);
        }

        /// <summary>Puts a blank page before or after page index; the new page becomes the current page.</summary>
        public virtual void insertPage(int index, bool beforePage)
        {
            doc.insertPage(beforePage ? index : index + 1);
            AfterPagesChanged(beforePage ? index : index + 1);
        }

        public virtual void insertPages(int index, int count)
        {
            for (int i = 0; i < count; i++) doc.insertPage(index);
            AfterPagesChanged(currentPage == 0 ? 1 : currentPage);
        }

        public virtual void addPage() { addPages(1); }
        public virtual void addPages(int count) { insertPages(doc.getPageCount() + 1, count); }

        public virtual void movePage(int oldIndex, int newIndex)
        {
            doc.movePage(oldIndex, newIndex);
            AfterPagesChanged(currentPage);
        }

        public virtual void rotatePage(bool clockWise)
        {
            doc.rotatePage(currentPage, clockWise);
            AfterPagesChanged(currentPage);
        }

        public virtual void rotatePageByAngle(int Angle)
        {
            PdfPage page = doc.Page(currentPage);
            page.Rotate = (((page.Rotate + Angle) % 360) + 360) % 360;
            AfterPagesChanged(currentPage);
        }

        public virtual void getPageSize(int PageNumber, out double Width, out double Height) { doc.getPageSize(PageNumber, out Width, out Height); }

        public virtual void setPageSize(int PageNumber, double Width, double Height)
        {
            PdfPage page = doc.Page(PageNumber);
            page.Width = PdfSharp.Drawing.XUnit.FromPoint(Width);
            page.Height = PdfSharp.Drawing.XUnit.FromPoint(Height);
            AfterPagesChanged(currentPage);
        }

        /// <summary>Cuts the margins (in points) off the visible area of the pages of the range.</summary>
        public virtual void cropPages(string pageRange, double topMargin, double leftMargin, double bottomMargin, double rightMargin)
        {
            foreach (int p in VSPDFDocClass.ParseRange(pageRange, doc.getPageCount()))
            {
                PdfPage page = doc.Page(p);
                PdfRectangle box = page.MediaBox;
                page.CropBox = new PdfRectangle(new PdfSharp.Drawing.XPoint(box.X1 + leftMargin, box.Y1 + bottomMargin),
                                                new PdfSharp.Drawing.XPoint(box.X2 - rightMargin, box.Y2 - topMargin));
            }
            AfterPagesChanged(currentPage);
        }

        public virtual double pageWidth() { return currentPageWidth; }
        public virtual double pageHeight() { return currentPageHeight; }

        // ---- view -------------------------------------------------------------------------------------
        public virtual void beginUpdate() { updates++; }
        public virtual void endUpdate() { if (updates > 0 && --updates == 0) Changed_View(); }
        public virtual void CancelUpdates() { updates = 0; Changed_View(); }

        /// <summary>Points to screen pixels at the current zoom (96 pixels an inch at 100 %).</summary>
        public virtual int PointsToPixels(double SrcValue) { return (int)Math.Round(SrcValue * 96.0 / 72.0 * zoom / 100.0); }
        public virtual double PixelsToPoints(double SrcValue) { return SrcValue * 72.0 / 96.0 * 100.0 / zoom; }

        /// <summary>Draws page PageNumber (plain) on a device context, scaled by em11/em22 and moved by dx/dy.</summary>
        public virtual void paintPageToDc(long DC, double em11, double em12, double em21, double em22, double dx, double dy, int PageNumber)
        {
            // A handle cut to 32 bits on its way (by a 64-bit caller or wrapper) can't be drawn on.
            if (DC == 0 || (IntPtr.Size == 8 && DC == (int)DC)) return;
            double w, h;
            getPageSize(PageNumber, out w, out h);
            using (Graphics g = Graphics.FromHdc(new IntPtr(DC)))
                PaintPage(g, new RectangleF((float)dx, (float)dy, (float)(w * em11 * g.DpiX / 72.0), (float)(h * em22 * g.DpiY / 72.0)), PageNumber);
        }

        public virtual bool savePageAsBitmap(string bitmapFileName) { return savePageAsBitmapDPI(bitmapFileName, 96); }

        public virtual bool savePageAsBitmapDPI(string bitmapFileName, int DPI)
        {
            if (currentPage == 0) return false;
            double w, h;
            getPageSize(currentPage, out w, out h);
            using (Bitmap bmp = new Bitmap(Math.Max(1, (int)(w * DPI / 72)), Math.Max(1, (int)(h * DPI / 72))))
            {
                using (Graphics g = Graphics.FromImage(bmp)) PaintPage(g, new RectangleF(0, 0, bmp.Width, bmp.Height), currentPage);
                string ext = Path.GetExtension(bitmapFileName).ToLowerInvariant();
                bmp.Save(bitmapFileName, ext == ".jpg" || ext == ".jpeg" ? ImageFormat.Jpeg : ext == ".png" ? ImageFormat.Png
                         : ext == ".gif" ? ImageFormat.Gif : ext == ".tif" || ext == ".tiff" ? ImageFormat.Tiff : ImageFormat.Bmp);
            }
            return true;
        }

        /// <summary>The plain rendering of a page: white paper, a frame and "Page n of m" in the middle.</summary>
        public void PaintPage(Graphics g, RectangleF area, int pageNumber)
        {
            g.FillRectangle(Brushes.White, area);
            g.DrawRectangle(Pens.Gray, area.X, area.Y, area.Width - 1, area.Height - 1);
            using (Font font = new Font(FontFamily.GenericSansSerif, Math.Max(6f, Math.Min(area.Width, area.Height) / 12f), GraphicsUnit.Pixel))
            using (StringFormat centre = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
                g.DrawString("Page " + pageNumber + " of " + doc.getPageCount(), font, Brushes.DimGray, area, centre);
        }

        /// <summary>Paints the view for the host: the current page fitted into the client area.</summary>
        public void PaintView(Graphics g, Rectangle client)
        {
            g.Clear(System.Drawing.Color.FromArgb((int)(0xFF000000 | ((Color & 0xFF) << 16) | (Color & 0xFF00) | ((Color >> 16) & 0xFF))));
            if (currentPage == 0 || client.Width < 4 || client.Height < 4) return;
            double w, h;
            getPageSize(currentPage, out w, out h);
            double scale = ZoomMode == TxVSZoomMode.zmFitWidth ? (client.Width - 8) / w
                         : ZoomMode == TxVSZoomMode.zmFitPage ? Math.Min((client.Width - 8) / w, (client.Height - 8) / h)
                         : 96.0 / 72.0 * zoom / 100.0;
            float pw = (float)(w * scale), ph = (float)(h * scale);
            pageArea = new RectangleF(Math.Max(4, (client.Width - pw) / 2), 4, pw, ph);
            PaintPage(g, pageArea, currentPage);
        }

        // Input from the host window, passed on as the control's events. A click on the page places
        // the design stamp waiting for it, its top left corner at the point clicked.
        public void HostClick(Point at)
        {
            if (stamp != null && currentPage > 0 && pageArea.Contains(at))
            {
                PdfPage page = doc.Page(currentPage);
                double scale = page.Width.Point / pageArea.Width;
                double x = page.MediaBox.X1 + (at.X - pageArea.X) * scale, y = page.MediaBox.Y2 - (at.Y - pageArea.Y) * scale;
                stamp.Rectangle = new PdfRectangle(new PdfSharp.Drawing.XPoint(x, y - 40), new PdfSharp.Drawing.XPoint(x + 160, y));
                page.Annotations.Add(stamp);
                stamp = null;
                AfterPagesChanged(currentPage);
            }
            Fire(s => s.OnClick());
        }
        public void HostDoubleClick() { Fire(s => s.OnDblClick()); }
        public void HostKeyPress(short key) { Fire(s => s.OnKeyPress(ref key)); }

        // ---- tools without a plain counterpart --------------------------------------------------------
        // The other drawing and annotation tools wait for the user to draw on the page, which the plain
        // view does not offer; there is no selection and no undo history.
        public virtual void CreateTextAnnotation() { }

        /// <summary>A ready-made stamp (its name, e.g. Approved; a dynamic one also says who and when), placed by the next click on the page.</summary>
        public virtual void CreateDesignStampPreBuild(TxVSPDFStamp Stamp)
        {
            string name = Stamp.ToString().Substring("STAMP_".Length);
            bool dynamic = name.StartsWith("DYNAMIC_");
            if (dynamic) name = System.Globalization.CultureInfo.InvariantCulture.TextInfo.ToTitleCase(name.Substring("DYNAMIC_".Length).ToLowerInvariant());
            string text = System.Text.RegularExpressions.Regex.Replace(name, "(?<=[a-z])(?=[A-Z])", " ");
            CreateDesignStampEx(dynamic ? text + " " + Environment.UserName + " " + DateTime.Now : text, name, 0x0000C0, 0xFFFFFF, 0xFFFFFF);
        }

        /// <summary>A stamp of the given text, subject and colour (red in the low byte), placed by the next click on the page.</summary>
        public virtual void CreateDesignStampEx(string Text, string Subject, int BaseColor, int BgGradientStartColor, int BgGradientEndColor)
        {
            stamp = new PdfRubberStampAnnotation();
            stamp.Elements.SetName("/Name", "/" + Subject.Replace(" ", ""));
            stamp.Contents = Text;
            stamp.Subject = Subject;
            stamp.Title = Environment.UserName;
            stamp.Color = PdfSharp.Drawing.XColor.FromArgb(BaseColor & 0xFF, (BaseColor >> 8) & 0xFF, (BaseColor >> 16) & 0xFF);
        }
        public virtual void CreateImage() { }
        public virtual void CreateBezier() { }
        public virtual void GroupSelection() { }
        public virtual void UnGroupSelection() { }
        public virtual void ClearSelection() { }
        public virtual VSPDFObj getSelectionObject() { return null; }
        public virtual void EditorUndo() { }
        public virtual void EditorRedo() { }
        public virtual bool UndoAvailable() { return false; }
        public virtual bool RedoAvailable() { return false; }
        public virtual void CutToClipboard() { }
        public virtual void CopyToClipboard() { }
        public virtual void CopyGraphicSelectionToClipboard() { }
        public virtual void PasteFromClipboard() { }
        public virtual string getPageText() { return currentPage == 0 ? "" : doc.PageTexts()[currentPage - 1]; }

        /// <summary>Finds What in the page text after the place last found (before it, bottomUp), from the
        /// current page on towards the end (the start) of the document, and goes to its page; false when
        /// there is no further place (the search does not wrap).</summary>
        public virtual bool findText(string What, bool matchCase, bool bottomUp)
        {
            if (string.IsNullOrEmpty(What) || currentPage == 0) return false;
            List<string> texts = doc.PageTexts();
            StringComparison cmp = matchCase ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
            if (What != findWhat || findPage != currentPage) { findWhat = What; findPage = currentPage; findAt = bottomUp ? int.MaxValue : -1; }
            for (int p = findPage; p >= 1 && p <= texts.Count; p += bottomUp ? -1 : 1)
            {
                string t = texts[p - 1];
                int at = bottomUp ? t.Substring(0, Math.Min(t.Length, Math.Max(0, Math.Min(findAt, t.Length) - 1 + What.Length))).LastIndexOf(What, cmp)
                                  : findAt + 1 > t.Length ? -1 : t.IndexOf(What, findAt + 1, cmp);
                if (at >= 0)
                {
                    findAt = at;
                    findPage = p;
                    GoTo(p);
                    return true;
                }
                findAt = bottomUp ? int.MaxValue : -1;
            }
            return false;
        }
        public virtual bool setActivationCode(string Serial, string RegistrationEmail) { return false; }

        // ---- properties -------------------------------------------------------------------------------
        public virtual int CurrentPage { get { return currentPage; } set { GoTo(value); } }
        public virtual TxVSZoomMode ZoomMode { get; set; }
        public virtual uint Color { get; set; }
        public virtual bool Enabled { get; set; }
        public virtual bool Visible { get; set; }
        public virtual int Zoom
        {
            get { return zoom; }
            set { zoom = Math.Max(1, value); ZoomMode = TxVSZoomMode.zmCustom; Changed_View(); Fire(s => s.OnZoomChanged()); }
        }
        public virtual int pageCount { get { return doc.getPageCount(); } }
        public virtual TxVSViewerTool ViewerTool { get; set; }
        public virtual bool enableHyperlinks { get; set; }
        public virtual bool enablePopupWindows { get; set; }
        public virtual bool canPrint { get { return pageCount > 0; } }
        public virtual bool canCopy { get { return false; } }
        public virtual TxVSPDFSelection Selection { get { return TxVSPDFSelection.selNone; } }
        public virtual string SelectedText { get { return ""; } }
        public virtual string Filename { get { return doc.FileName ?? ""; } }
        public virtual double currentViewX { get { return 0; } }
        public virtual double currentViewY { get { return 0; } }
        public virtual double currentViewWidth { get { return currentPageWidth; } }
        public virtual double currentViewHeight { get { return currentPageHeight; } }
        public virtual VSPDFPrinter printer { get { return printerObj; } }
        public virtual double currentPageWidth { get { double w = 0, h; if (currentPage > 0) getPageSize(currentPage, out w, out h); return w; } }
        public virtual double currentPageHeight { get { double w, h = 0; if (currentPage > 0) getPageSize(currentPage, out w, out h); return h; } }
        public virtual bool disableScrollbars { get; set; }
        public virtual TxVSViewMode viewMode { get; set; }
        public virtual bool Changed { get { return doc.Modified; } set { doc.Modified = value; } }
        public virtual bool enableDefaultShortcuts { get; set; }
        public virtual bool ShowRulers { get; set; }
        public virtual int HandleSize { get; set; }
        public virtual uint HandlesColor { get; set; }
        public virtual int UndoSteps { get; set; }
        public virtual int SelectionCount { get { return 0; } }
        public virtual TxVSZoomMode DefaultZoomMode { get; set; }
        public virtual string TextSelection { get; set; }
        public virtual bool IsEmpty { get { return pageCount == 0; } }
        public virtual bool disablePanning { get; set; }

        // ---- events: one connection point for IVSPDFEditEvents ----------------------------------------
        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            ppCP = riid == typeof(IVSPDFEditEvents).GUID ? this : null;
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotSupportedException(); }
        public void GetConnectionInterface(out Guid pIID) { pIID = typeof(IVSPDFEditEvents).GUID; }
        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { ppCPC = this; }
        public void EnumConnections(out IEnumConnections ppEnum) { throw new NotSupportedException(); }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            pdwCookie = nextCookie++;
            sinks.Add(pdwCookie, (IVSPDFEditEvents)pUnkSink);
        }

        public void Unadvise(int dwCookie) { sinks.Remove(dwCookie); }
    }

    /// <summary>Stand-in for the control's printer object (VSPDFPrinterClass): prints the document, or the
    /// current page (printWhat), on the default printer or the one chosen in the print dialog, each page in
    /// the plain rendering. Paper sizes are the printer's own.</summary>
    [ClassInterface(ClassInterfaceType.None), ComVisible(true)]
    public class VSPDFPrinterClass : IVSPDFPrinter, VSPDFPrinter
    {
        private readonly VSPDFEditClass owner;
        internal VSPDFPrinterClass(VSPDFEditClass owner) { this.owner = owner; }
        public virtual TxVSPDFPrintWhat printWhat { get; set; }
        public virtual bool print() { return Print(false); }
        public virtual bool setPaperSize(int paperSize) { return false; }
        public virtual bool printWithDialog() { return Print(true); }
        public virtual bool printDoc() { return Print(false); }

        private bool Print(bool dialog)
        {
            if (owner.pageCount == 0) return false;
            using (var pd = new System.Drawing.Printing.PrintDocument())
            {
                var ps = pd.PrinterSettings;
                ps.MinimumPage = 1;
                ps.MaximumPage = owner.pageCount;
                ps.FromPage = printWhat == TxVSPDFPrintWhat.pwCurrentPage ? Math.Max(1, owner.CurrentPage) : 1;
                ps.ToPage = printWhat == TxVSPDFPrintWhat.pwCurrentPage ? ps.FromPage : owner.pageCount;
                ps.PrintRange = System.Drawing.Printing.PrintRange.SomePages;
                if (dialog)
                    using (var dlg = new System.Windows.Forms.PrintDialog { Document = pd, AllowSomePages = true })
                        if (dlg.ShowDialog() != System.Windows.Forms.DialogResult.OK) return false;
                if (!ps.IsValid) return false;
                bool all = ps.PrintRange == System.Drawing.Printing.PrintRange.AllPages;
                int page = all ? 1 : ps.FromPage, last = all ? owner.pageCount : Math.Min(ps.ToPage, owner.pageCount);
                pd.PrintPage += (s, e) => { owner.PaintPage(e.Graphics, e.MarginBounds, page); e.HasMorePages = ++page <= last; };
                pd.Print();
            }
            return true;
        }
    }
}
