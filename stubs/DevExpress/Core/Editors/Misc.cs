// Stand-in for DevExpress WinForms (XtraMessageBox, WaitDialogForm, ByteImageConverter, GridLookUpEdit, XtraWizard event
// args), written from the suite's callers. Message boxes hand on to MessageBox.Show.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>Message boxes: hand on to System.Windows.Forms.MessageBox.</summary>
    public static class XtraMessageBox
    {
        /// <summary>
        /// Only stored: every box below is a plain system message box, while in DevExpress this
        /// property lets message boxes take the application's skin.
        /// </summary>
        public static bool AllowCustomLookAndFeel { get; set; }
        public static DialogResult Show(string text) { return MessageBox.Show(text); }
        public static DialogResult Show(string text, string caption) { return MessageBox.Show(text, caption); }
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons) { return MessageBox.Show(text, caption, buttons); }
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(text, caption, buttons, icon); }
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) { return MessageBox.Show(text, caption, buttons, icon, defaultButton); }
        public static DialogResult Show(IWin32Window owner, string text) { return MessageBox.Show(owner, text); }
        public static DialogResult Show(IWin32Window owner, string text, string caption) { return MessageBox.Show(owner, text, caption); }
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons) { return MessageBox.Show(owner, text, caption, buttons); }
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(owner, text, caption, buttons, icon); }
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) { return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton); }
        /// <summary>
        /// The look-and-feel argument of these overloads is ignored here, whereas DevExpress paints
        /// the message box with it.
        /// </summary>
        public static DialogResult Show(UserLookAndFeel lookAndFeel, string text) { return MessageBox.Show(text); }
        public static DialogResult Show(UserLookAndFeel lookAndFeel, string text, string caption) { return MessageBox.Show(text, caption); }
        public static DialogResult Show(UserLookAndFeel lookAndFeel, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(text, caption, buttons, icon); }
        public static DialogResult Show(UserLookAndFeel lookAndFeel, IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(owner, text, caption, buttons, icon); }
    }

    /// <summary>A lookup whose dropdown is a grid view in DevExpress; here a list of the data source rows.
    /// Properties.View keeps the view the designer assigns; a view implementing IGridLookUpView gets the data source.</summary>
    public class GridLookUpEdit : LookUpEdit
    {
        protected override RepositoryItem CreateRepositoryItem() { return new RepositoryItemGridLookUpEdit(); }
        public new RepositoryItemGridLookUpEdit Properties { get { return (RepositoryItemGridLookUpEdit)base.Properties; } }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>A view that can show a lookup's rows (the grid's views implement it).</summary>
    public interface IGridLookUpView
    {
        void SetLookUpDataSource(object dataSource);
    }

    public partial class RepositoryItemGridLookUpEdit : RepositoryItemLookUpEdit
    {
        object view;
        public object View { get { return view; } set { view = value; PassDataSource(); } }
        protected internal override void OnPropertiesChanged() { PassDataSource(); base.OnPropertiesChanged(); }
        void PassDataSource() { var v = view as IGridLookUpView; if (v != null) v.SetLookUpDataSource(DataSource); }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>Image &lt;-&gt; byte array.</summary>
    public static class ByteImageConverter
    {
        public static Image FromByteArray(object value) { return RepositoryItemPictureEdit.ToImage(value); }
        public static Image FromByteArray(byte[] bytes) { return RepositoryItemPictureEdit.ToImage(bytes); }
        public static byte[] ToByteArray(Image image, ImageFormat format)
        {
            if (image == null) return null;
            using (var ms = new MemoryStream()) { image.Save(ms, format ?? ImageFormat.Png); return ms.ToArray(); }
        }
        public static byte[] ToByteArray(Image image) { return ToByteArray(image, ImageFormat.Png); }
    }
}

namespace DevExpress.Utils
{
    /// <summary>A small "please wait" window: shown when created, closed by the caller.</summary>
    public class WaitDialogForm : Form
    {
        readonly Label label;
        string caption, title;
        public WaitDialogForm() : this("Loading Data. Please Wait.") { }
        public WaitDialogForm(string caption) : this(caption, "") { }
        public WaitDialogForm(string caption, Size size) : this(caption, "", size, null) { }
        public WaitDialogForm(string caption, string title) : this(caption, title, new Size(260, 50), null) { }
        public WaitDialogForm(string caption, string title, Size size) : this(caption, title, size, null) { }
        public WaitDialogForm(string caption, string title, Size size, Form parent)
        {
            this.caption = caption ?? ""; this.title = title ?? "";
            FormBorderStyle = FormBorderStyle.FixedSingle;
            ControlBox = false; ShowInTaskbar = false; TopMost = true;
            StartPosition = parent != null ? FormStartPosition.CenterParent : FormStartPosition.CenterScreen;
            ClientSize = size.IsEmpty ? new Size(260, 50) : size;
            Text = "";
            label = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleCenter };
            Controls.Add(label);
            UpdateText();
            if (parent != null && !parent.IsDisposed)
            {
                StartPosition = FormStartPosition.Manual;
                Location = new Point(parent.Left + (parent.Width - Width) / 2, parent.Top + (parent.Height - Height) / 2);
            }
            Show();
            Refresh();
        }
        void UpdateText() { label.Text = string.IsNullOrEmpty(caption) ? title : string.IsNullOrEmpty(title) ? caption : caption + Environment.NewLine + title; }
        public string Caption { get { return caption; } set { SetCaption(value); } }
        public string Title { get { return title; } set { title = value ?? ""; UpdateText(); Refresh(); } }
        public void SetCaption(string newCaption) { caption = newCaption ?? ""; UpdateText(); Refresh(); }
    }
}

namespace DevExpress.XtraWizard
{
    public class WizardButtonClickEventArgs : CancelEventArgs
    {
        public WizardButtonClickEventArgs() { }
        public WizardButtonClickEventArgs(object page) { Page = page; }
        public object Page { get; private set; }
        public bool Handled { get; set; }
    }
    public delegate void WizardButtonClickEventHandler(object sender, WizardButtonClickEventArgs e);
}
