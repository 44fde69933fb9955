/*
 * Declares the properties of IVSPDFEdit that a host reads and sets: paging, zoom, tools, view and
 * page geometry, selection, printing and editing options. Those with only a getter, such as
 * pageCount, canPrint, Filename and the currentView values, cannot be assigned through this
 * interface.
 */
using System;
using System.Runtime.InteropServices;

namespace VSPDFEditorX
{
    /// <summary>
    /// The properties of IVSPDFEdit, which the AxHost wrapper (008) reads and sets. Colors are OLE_COLOR
    /// values (UInt32).
    /// </summary>
    public partial interface IVSPDFEdit
    {
        int CurrentPage { get; set; }
        /// <summary>
        /// ZoomMode and DefaultZoomMode share TxVSZoomMode, whose aliases mean that eFitToWidth and
        /// zmFitWidth read back as the same value.
        /// </summary>
        TxVSZoomMode ZoomMode { get; set; }
        uint Color { get; set; }
        bool Enabled { get; set; }
        bool Visible { get; set; }
        int Zoom { get; set; }
        int pageCount { get; }
        TxVSViewerTool ViewerTool { get; set; }
        bool enableHyperlinks { get; set; }
        bool enablePopupWindows { get; set; }
        bool canPrint { get; }
        bool canCopy { get; }
        TxVSPDFSelection Selection { get; }
        string SelectedText { get; }
        string Filename { get; }
        double currentViewX { get; }
        double currentViewY { get; }
        double currentViewWidth { get; }
        double currentViewHeight { get; }
        VSPDFPrinter printer { get; }
        double currentPageWidth { get; }
        double currentPageHeight { get; }
        bool disableScrollbars { get; set; }
        TxVSViewMode viewMode { get; set; }
        bool Changed { get; set; }
        bool enableDefaultShortcuts { get; set; }
        bool ShowRulers { get; set; }
        int HandleSize { get; set; }
        uint HandlesColor { get; set; }
        int UndoSteps { get; set; }
        int SelectionCount { get; }
        TxVSZoomMode DefaultZoomMode { get; set; }
        string TextSelection { get; set; }
        bool IsEmpty { get; }
        bool disablePanning { get; set; }
    }
}
