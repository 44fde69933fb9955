// Stand-in for DevExpress WinForms (DevExpress.XtraRichEdit, .API.Native), written from the suite's callers.
// RichEditControl is a WinForms RichTextBox; its Document gives the text and loads/saves files.
using System;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using DevExpress.XtraRichEdit.API.Native;

namespace DevExpress.XtraRichEdit
{
    public enum RichEditViewType { PrintLayout = 0, Draft = 1, Simple = 2 }
    public enum DocumentFormat { Undefined = 0, PlainText = 1, Rtf = 2, Html = 3 }

    [ToolboxItem(false)]
    public class RichEditControl : RichTextBox
    {
        public RichEditControl() { Document = new Document(this); }
        public RichEditViewType ActiveViewType { get; set; }
        public Document Document { get; private set; }
        public string RtfText { get { return Rtf; } set { Rtf = value; } }
        /// <summary>The text as an HTML document (lines as &lt;br&gt;).</summary>
        public string HtmlText { get { return "<html><body>" + System.Net.WebUtility.HtmlEncode(Text).Replace("\n", "<br>") + "</body></html>"; } }
        public DevExpress.Utils.DefaultBoolean ShowCaretInReadOnly { get; set; }

        /// <summary>
        /// Any extension but .rtf loads as plain text; DevExpress also recognises DOCX, HTML and
        /// other formats.
        /// </summary>
        public void LoadDocument(string fileName) { LoadDocument(fileName, Path.GetExtension(fileName).Equals(".rtf", StringComparison.OrdinalIgnoreCase) ? DocumentFormat.Rtf : DocumentFormat.PlainText); }
        public void LoadDocument(string fileName, DocumentFormat format) { LoadFile(fileName, format == DocumentFormat.Rtf ? RichTextBoxStreamType.RichText : RichTextBoxStreamType.PlainText); }
        public void SaveDocument(string fileName, DocumentFormat format) { SaveFile(fileName, format == DocumentFormat.Rtf ? RichTextBoxStreamType.RichText : RichTextBoxStreamType.PlainText); }
        public void CreateNewDocument() { Clear(); }
    }
}

namespace DevExpress.XtraRichEdit.API.Native
{
    /// <summary>The document of a RichEditControl.</summary>
    public class Document
    {
        readonly RichEditControl owner;
        internal Document(RichEditControl owner) { this.owner = owner; }
        public string Text { get { return owner.Text; } set { owner.Text = value; } }
        public string RtfText { get { return owner.Rtf; } set { owner.Rtf = value; } }
        public void AppendText(string text) { owner.AppendText(text); }
        public void InsertText(int position, string text) { owner.Select(position, 0); owner.SelectedText = text; }
        public void Delete(int start, int length) { owner.Select(start, length); owner.SelectedText = ""; }
        public void LoadDocument(string fileName, DocumentFormat format) { owner.LoadDocument(fileName, format); }
        public void SaveDocument(string fileName, DocumentFormat format) { owner.SaveDocument(fileName, format); }
        public int Length { get { return owner.TextLength; } }
    }
}
