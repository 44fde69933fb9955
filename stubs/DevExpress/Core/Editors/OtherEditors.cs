// Stand-in for DevExpress WinForms (CheckEdit, RadioGroup, PictureEdit, ProgressBarControl, MarqueeProgressBarControl,
// TrackBarControl, ZoomTrackBarControl), written from the suite's callers. Each hosts a stock WinForms control.
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A check box; EditValue follows Properties.ValueChecked / ValueUnchecked / ValueGrayed.</summary>
    public class CheckEdit : BaseEdit
    {
        readonly CheckBox box;
        public CheckEdit()
        {
            box = new CheckBox { AutoCheck = false, UseVisualStyleBackColor = true, TextAlign = ContentAlignment.MiddleLeft };
            box.Click += (s, e) => Toggle();   // before the host's Click: handlers see the new state
            InnerControl = box;
            base.EditValue = Properties.ValueUnchecked;
            ApplyProperties();
            RefreshDisplay();
        }
        protected override RepositoryItem CreateRepositoryItem() { return new RepositoryItemCheckEdit(); }
        public new RepositoryItemCheckEdit Properties { get { return (RepositoryItemCheckEdit)base.Properties; } }

        void Toggle()
        {
            if (Properties.ReadOnly) return;
            var s = CheckState;
            CheckState = s == CheckState.Checked ? CheckState.Unchecked
                : s == CheckState.Unchecked && Properties.AllowGrayed ? CheckState.Indeterminate : CheckState.Checked;
        }
        public CheckState CheckState
        {
            get { return Properties.GetStateByValue(EditValue); }
            set { EditValue = Properties.GetValueByState(value); }
        }
        public bool Checked
        {
            get { return CheckState == CheckState.Checked; }
            set { CheckState = value ? CheckState.Checked : CheckState.Unchecked; }
        }
        protected override void OnEditValueChanged()
        {
            var old = Properties.GetStateByValue(OldEditValue);
            base.OnEditValueChanged();
            var now = CheckState;
            if ((old == CheckState.Checked) != (now == CheckState.Checked)) { CheckedChanged?.Invoke(this, EventArgs.Empty); Properties.RaiseCheckedChanged(this, EventArgs.Empty); }
            if (old != now) { CheckStateChanged?.Invoke(this, EventArgs.Empty); Properties.RaiseCheckStateChanged(this, EventArgs.Empty); }
        }
        protected override void UpdateDisplay() { box.CheckState = CheckState; }
        protected internal override void OnPropertiesChanged() { ApplyProperties(); base.OnPropertiesChanged(); }
        void ApplyProperties()
        {
            box.Text = Properties.Caption;
            box.CheckAlign = Properties.GlyphAlignment == HorzAlignment.Far ? ContentAlignment.MiddleRight : Properties.GlyphAlignment == HorzAlignment.Center ? ContentAlignment.MiddleCenter : ContentAlignment.MiddleLeft;
            // Appearance is fixed to Normal, so the glyph is always a standard check box;
            // DevExpress can also draw radio-style or custom-image glyphs, which this stub never
            // does.
            box.Appearance = Appearance.Normal;
        }
        [Browsable(true), EditorBrowsable(EditorBrowsableState.Always)]
        public override string Text { get { return Properties.Caption; } set { Properties.Caption = value; } }
        public bool UseVisualStyleBackColor { get { return box.UseVisualStyleBackColor; } set { box.UseVisualStyleBackColor = value; } }
        public event EventHandler CheckedChanged;
        public event EventHandler CheckStateChanged;
    }

    /// <summary>A group of radio buttons from Properties.Items; EditValue is the chosen item's Value.</summary>
    public class RadioGroup : BaseEdit
    {
        readonly Panel panel;
        bool building;
        public RadioGroup()
        {
            panel = new Panel { AutoScroll = false };
            InnerControl = panel;
            Size = new Size(100, 96);
            Build();
        }
        protected override RepositoryItem CreateRepositoryItem() { return new RepositoryItemRadioGroup(); }
        public new RepositoryItemRadioGroup Properties { get { return (RepositoryItemRadioGroup)base.Properties; } }

        /// <summary>Rebuilds the radio buttons: columns from Properties.Columns, else one row when it is wider than tall.</summary>
        void Build()
        {
            if (panel == null) return;
            building = true;
            try
            {
                panel.SuspendLayout();
                panel.Controls.Clear();
                var items = Properties.Items;
                int n = items.Count;
                if (n > 0)
                {
                    int cols = Properties.Columns > 0 ? Properties.Columns : (panel.Height >= n * 20 || panel.Width < panel.Height ? 1 : n);
                    int rows = (n + cols - 1) / cols;
                    int w = Math.Max(10, panel.ClientSize.Width / cols), h = Math.Max(16, panel.ClientSize.Height / Math.Max(1, rows));
                    for (int i = 0; i < n; i++)
                    {
                        var rb = new RadioButton { Text = items[i].Description, Enabled = items[i].Enabled && !Properties.ReadOnly, Tag = i, AutoCheck = false, UseVisualStyleBackColor = true };
                        rb.Bounds = new Rectangle((i % cols) * w + 2, (i / cols) * h, w - 2, h);
                        int index = i;
                        rb.Click += (s, e) => { if (!Properties.ReadOnly) SelectedIndex = index; OnClick(e); };
                        rb.KeyDown += (s, e) => OnKeyDown(e);
                        rb.MouseDown += (s, e) => OnMouseDown(e);
                        panel.Controls.Add(rb);
                    }
                }
                panel.ResumeLayout();
            }
            finally { building = false; }
            // As DevExpress does, the item whose value equals EditValue shows chosen: with no value set,
            // the first item whose value is Nothing.
            if (selectedIndex < 0) selectedIndex = Properties.Items.GetItemIndexByValue(EditValue);
            ApplyAppearance();
            RefreshDisplay();
        }
        protected override void OnResize(EventArgs e) { base.OnResize(e); if (panel != null && panel.Controls.Count > 0) Build(); }
        protected internal override void OnPropertiesChanged() { Build(); base.OnPropertiesChanged(); }
        protected override void ApplyAppearance()
        {
            base.ApplyAppearance();
            if (panel == null) return;
            foreach (Control c in panel.Controls) { c.BackColor = panel.BackColor; c.ForeColor = panel.ForeColor; c.Font = panel.Font; }
        }
        protected override void UpdateDisplay()
        {
            int sel = selectedIndex;
            foreach (Control c in panel.Controls) ((RadioButton)c).Checked = (int)c.Tag == sel;
        }
        // The chosen item is kept by index: items often all have the value Nothing.
        int selectedIndex = -1;
        bool settingIndex;
        public int SelectedIndex
        {
            get { return selectedIndex < Properties.Items.Count ? selectedIndex : -1; }
            set
            {
                if (value < -1 || value >= Properties.Items.Count) value = -1;
                if (value == selectedIndex) return;
                settingIndex = true;
                try
                {
                    object v = value >= 0 ? Properties.Items[value].Value : null;
                    if (!SetEditValue(v, false)) return;
                    int old = selectedIndex;
                    selectedIndex = value;
                    RefreshDisplay();
                    if (old != selectedIndex) RaiseSelectedIndexChanged();
                }
                finally { settingIndex = false; }
            }
        }
        protected override void OnEditValueChanged()
        {
            base.OnEditValueChanged();
            if (settingIndex) return;
            var items = Properties.Items;
            if (selectedIndex >= 0 && selectedIndex < items.Count && Equals(items[selectedIndex].Value, EditValue)) return;
            int i = items.GetItemIndexByValue(EditValue);
            if (i != selectedIndex) { selectedIndex = i; RefreshDisplay(); RaiseSelectedIndexChanged(); }
        }
        void RaiseSelectedIndexChanged()
        {
            if (building) return;
            SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
            Properties.RaiseSelectedIndexChanged(this, EventArgs.Empty);
        }
        public event EventHandler SelectedIndexChanged;
    }

    /// <summary>A picture over a PictureBox; EditValue is an Image or (PictureStoreMode.ByteArray) its bytes.</summary>
    public class PictureEdit : BaseEdit
    {
        readonly PictureBox box;
        public PictureEdit()
        {
            box = new PictureBox { SizeMode = PictureBoxSizeMode.Normal };
            InnerControl = box;
            ApplyProperties();
        }
        protected override RepositoryItem CreateRepositoryItem() { return new RepositoryItemPictureEdit(); }
        public new RepositoryItemPictureEdit Properties { get { return (RepositoryItemPictureEdit)base.Properties; } }
        public Image Image
        {
            get { return box.Image; }
            set { EditValue = Properties.PictureStoreMode == PictureStoreMode.ByteArray && value != null ? (object)ToBytes(value) : value; }
        }
        static byte[] ToBytes(Image img)
        {
            using (var ms = new MemoryStream()) { img.Save(ms, img.RawFormat.Guid == System.Drawing.Imaging.ImageFormat.MemoryBmp.Guid ? System.Drawing.Imaging.ImageFormat.Png : img.RawFormat); return ms.ToArray(); }
        }
        protected override void UpdateDisplay() { box.Image = RepositoryItemPictureEdit.ToImage(EditValue); }
        protected internal override void OnPropertiesChanged() { ApplyProperties(); base.OnPropertiesChanged(); }
        void ApplyProperties()
        {
            switch (Properties.SizeMode)
            {
                // StretchHorizontal and StretchVertical stretch the image both ways here, though
                // DevExpress stretches only along the named axis.
                case PictureSizeMode.Stretch: case PictureSizeMode.StretchHorizontal: case PictureSizeMode.StretchVertical: box.SizeMode = PictureBoxSizeMode.StretchImage; break;
                // Squeeze maps to PictureBox zoom, which also enlarges small images; DevExpress
                // Squeeze shows an image that fits at its own size and shrinks only larger ones.
                case PictureSizeMode.Zoom: case PictureSizeMode.Squeeze: box.SizeMode = PictureBoxSizeMode.Zoom; break;
                // For Clip and every other mode only MiddleCenter alignment is kept, and any other
                // PictureAlignment draws from the top-left corner, whereas DevExpress places the
                // image at any of the nine alignments.
                default: box.SizeMode = Properties.PictureAlignment == ContentAlignment.MiddleCenter ? PictureBoxSizeMode.CenterImage : PictureBoxSizeMode.Normal; break;
            }
            box.BorderStyle = Properties.BorderStyle == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle;
        }
        /// <summary>Asks for an image file and shows it.</summary>
        public void LoadImage()
        {
            using (var d = new OpenFileDialog { Filter = "Images|*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.ico;*.tif;*.tiff|All files|*.*" })
                if (d.ShowDialog(FindForm()) == DialogResult.OK) Image = Image.FromFile(d.FileName);
        }
        public void SaveImage()
        {
            if (Image == null) return;
            using (var d = new SaveFileDialog { Filter = "PNG|*.png|JPEG|*.jpg|Bitmap|*.bmp" })
                if (d.ShowDialog(FindForm()) == DialogResult.OK) Image.Save(d.FileName);
        }
        public void CopyImage() { if (Image != null) Clipboard.SetImage(Image); }
        public void PasteImage() { if (Clipboard.ContainsImage()) Image = Clipboard.GetImage(); }
        public void CutImage() { CopyImage(); Image = null; }
    }

    /// <summary>A progress bar; EditValue / Position is the current position.</summary>
    public class ProgressBarControl : BaseEdit
    {
        readonly ProgressBar bar;
        public ProgressBarControl()
        {
            // A stock ProgressBar draws no text, so no title or percentage appears over the bar as
            // it can in DevExpress.
            bar = new ProgressBar { Style = ProgressBarStyle.Continuous };
            InnerControl = bar;
            base.EditValue = 0;
            ApplyProperties();
        }
        protected override RepositoryItem CreateRepositoryItem() { return new RepositoryItemProgressBar(); }
        public new RepositoryItemProgressBar Properties { get { return (RepositoryItemProgressBar)base.Properties; } }
        void ApplyProperties() { bar.Minimum = Math.Min(Properties.Minimum, Properties.Maximum); bar.Maximum = Math.Max(Properties.Minimum, Properties.Maximum); bar.Step = Properties.Step; RefreshDisplay(); }
        protected internal override void OnPropertiesChanged() { ApplyProperties(); base.OnPropertiesChanged(); }
        public override object EditValue
        {
            get { return base.EditValue; }
            set { int v; base.EditValue = value == null || value is DBNull ? 0 : int.TryParse(Convert.ToString(value), out v) ? v : (int)Convert.ToDouble(value); }
        }
        public int Position { get { return Convert.ToInt32(EditValue); } set { EditValue = value; } }
        protected override void UpdateDisplay() { bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum, Position)); }
        public void Increment(int value) { Position = Math.Min(Properties.Maximum, Position + value); }
        public void PerformStep() { Increment(Properties.Step); }
        public void Decrement(int value) { Position = Math.Max(Properties.Minimum, Position - value); }
    }

    /// <summary>A marquee progress bar.</summary>
    public class MarqueeProgressBarControl : BaseEdit
    {
        public MarqueeProgressBarControl() { InnerControl = new ProgressBar { Style = ProgressBarStyle.Marquee, MarqueeAnimationSpeed = 100 }; }
        protected override RepositoryItem CreateRepositoryItem() { return new RepositoryItemMarqueeProgressBar(); }
        public new RepositoryItemMarqueeProgressBar Properties { get { return (RepositoryItemMarqueeProgressBar)base.Properties; } }
        protected internal override void OnPropertiesChanged() { ((ProgressBar)InnerControl).MarqueeAnimationSpeed = Properties.Stopped ? 0 : Properties.MarqueeAnimationSpeed; base.OnPropertiesChanged(); }
    }

    /// <summary>A track bar; EditValue / Value is the position.</summary>
    public class TrackBarControl : BaseEdit
    {
        readonly TrackBar bar;
        public TrackBarControl()
        {
            bar = new TrackBar { AutoSize = false };
            InnerControl = bar;
            bar.ValueChanged += (s, e) => { if (!IsSettingValue) OnInnerValueChanged(bar.Value); };
            base.EditValue = 0;
            ApplyProperties();
        }
        protected override RepositoryItem CreateRepositoryItem() { return new RepositoryItemTrackBar(); }
        public new RepositoryItemTrackBar Properties { get { return (RepositoryItemTrackBar)base.Properties; } }
        void ApplyProperties()
        {
            var p = Properties;
            bar.Minimum = Math.Min(p.Minimum, p.Maximum); bar.Maximum = Math.Max(p.Minimum, p.Maximum);
            bar.SmallChange = p.SmallChange; bar.LargeChange = p.LargeChange; bar.TickFrequency = Math.Max(1, p.TickFrequency); bar.TickStyle = p.TickStyle; bar.Orientation = p.Orientation;
            RefreshDisplay();
        }
        protected internal override void OnPropertiesChanged() { ApplyProperties(); base.OnPropertiesChanged(); }
        public override object EditValue
        {
            get { return base.EditValue; }
            set { base.EditValue = value == null || value is DBNull ? 0 : Convert.ToInt32(value); }
        }
        public int Value { get { return Convert.ToInt32(EditValue); } set { EditValue = value; } }
        protected override void UpdateDisplay() { bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum, Value)); }
        protected override void OnEditValueChanged()
        {
            base.OnEditValueChanged();
            ValueChanged?.Invoke(this, EventArgs.Empty);
            Properties.RaiseValueChanged(this, EventArgs.Empty);
        }
        public event EventHandler ValueChanged;
    }

    public class ZoomTrackBarControl : TrackBarControl
    {
        /// <summary>
        /// Only the repository item differs from TrackBarControl: the control is still a plain
        /// TrackBar, without the minus and plus buttons DevExpress draws at the ends of a zoom
        /// track bar.
        /// </summary>
        protected override RepositoryItem CreateRepositoryItem() { return new RepositoryItemZoomTrackBar(); }
        public new RepositoryItemZoomTrackBar Properties { get { return (RepositoryItemZoomTrackBar)base.Properties; } }
    }
}
