// Stand-in for DevExpress WinForms (DevExpress.XtraGrid.Views.Layout, .Card, .Tile: card views), written from the
// suite's callers. A card view shows each row as a card in a scrolling panel: the visible columns are the card's
// fields (images zoomed, text on a line), drawn through CustomDrawCardFieldValue; clicks and keys focus and select.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Layout.ViewInfo;
using DevExpress.XtraGrid.Views.Layout.Events;
using DevExpress.XtraGrid.Views.Layout;

namespace DevExpress.XtraGrid.Views.Base
{
    /// <summary>What the card views share: cards of a minimum size laid out in rows, and their display.</summary>
    public abstract class CardViewBase : ColumnView
    {
        internal CardDisplay cards;
        int visibleRecordIndex;

        public string CardCaptionFormat { get; set; } = "";
        public int CardHorzInterval { get; set; } = 2;
        public int CardVertInterval { get; set; } = 2;
        internal int detailHeight = 350;
        /// <summary>Height of this view when it shows the rows of a master row; the master re-lays out on change.</summary>
        public int DetailHeight
        {
            get { return detailHeight; }
            set { if (detailHeight == value) return; detailHeight = value; if (ParentView is DevExpress.XtraGrid.Views.Grid.GridView g) g.RefreshDisplay(); }
        }
        internal abstract Size CardSize { get; }
        internal virtual bool ShowCardCaption { get { return false; } }
        internal virtual bool SingleLine { get { return false; } }

        public event RowCellCustomDrawEventHandler CustomDrawCardFieldValue;
        public event LayoutViewVisibleRecordIndexChangedEventHandler VisibleRecordIndexChanged;

        /// <summary>The index of the first record shown (the scroll position in records).</summary>
        public int VisibleRecordIndex
        {
            get { return cards != null ? cards.FirstVisibleRecord : visibleRecordIndex; }
            set
            {
                int prev = VisibleRecordIndex;
                int v = Math.Max(0, Math.Min(value, Math.Max(0, RowCount - 1)));
                visibleRecordIndex = v;
                cards?.ScrollToRecord(v);
                if (prev != v) VisibleRecordIndexChanged?.Invoke(this, new LayoutViewVisibleRecordIndexChangedEventArgs(v, prev));
            }
        }
        internal void RaiseVisibleRecordIndexChanged(int now, int prev) { VisibleRecordIndexChanged?.Invoke(this, new LayoutViewVisibleRecordIndexChangedEventArgs(now, prev)); }

        internal bool RaiseCustomDrawField(RowCellCustomDrawEventArgs e) { if (CustomDrawCardFieldValue == null) return false; CustomDrawCardFieldValue(this, e); return e.Handled; }

        protected override Control CreateDisplay() { cards = new CardDisplay(this); return cards; }
        internal override void RefreshDisplay() { if (cards != null && updateCount == 0) cards.Rebuild(); }
        internal override void SyncFocusToDisplay() { cards?.EnsureVisible(FocusedRowHandle); cards?.Invalidate(); }
        internal override void SyncSelectionToDisplay() { cards?.Invalidate(); }
        public override void MakeRowVisible(int rowHandle, bool invalidate) { cards?.EnsureVisible(rowHandle); }
        public bool IsCardVisible(int rowHandle) { return cards != null && cards.IsCardVisible(rowHandle); }

        internal string CardCaption(int rowHandle)
        {
            var vals = new List<object> { rowHandle + 1, RowCount };
            foreach (var c in visibleColumns) vals.Add(GetRowCellDisplayText(rowHandle, c));
            try { return string.IsNullOrEmpty(CardCaptionFormat) ? "Record " + (rowHandle + 1) : string.Format(CardCaptionFormat, vals.ToArray()); }
            catch (FormatException) { return CardCaptionFormat; }
        }

        internal LayoutViewHitInfo CalcHitInfoCore(Point pt)
        {
            var hi = new LayoutViewHitInfo { HitPoint = pt, View = this };
            if (cards == null) return hi;
            pt = ToDisplay(pt);
            hi.InBounds = cards.ClientRectangle.Contains(pt);
            int h = cards.CardAt(pt);
            // Only None, CardsArea, Card and FieldValue are produced here; card captions, field
            // captions, expand buttons and the header panel are never hit, unlike DevExpress,
            // which reports each with its own hit type.
            if (h < 0) { hi.HitTest = hi.InBounds ? LayoutViewHitTest.CardsArea : LayoutViewHitTest.None; return hi; }
            hi.RowHandle = h;
            hi.HitCard = cards.CardInfo(h);
            GridColumn f = cards.FieldAt(h, pt);
            if (f != null) { hi.HitField = f; hi.Column = f; hi.HitTest = LayoutViewHitTest.FieldValue; }
            else hi.HitTest = LayoutViewHitTest.Card;
            return hi;
        }

        internal LayoutViewInfo ViewInfoCore()
        {
            var vi = new LayoutViewInfo(this);
            if (cards != null) foreach (int h in cards.VisibleCardHandles()) vi.VisibleCards.Add(cards.CardInfo(h));
            return vi;
        }
    }

    /// <summary>Panel that lays out and paints the cards of a card view.</summary>
    internal class CardDisplay : Panel, IViewDisplayRoot
    {
        readonly CardViewBase view;
        int anchorRow = -1;
        int lastFirst;

        public CardDisplay(CardViewBase view)
        {
            this.view = view;
            AutoScroll = true;
            DoubleBuffered = true;
            BackColor = SystemColors.Window;
            SetStyle(ControlStyles.Selectable | ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.ResizeRedraw, true);
            TabStop = true;
        }

        Size Card
        {
            get
            {
                var s = view.CardSize;
                int line = Font.Height + 4, pics = view.visibleColumns.Count(IsPicture);
                int need = (view.ShowCardCaption ? line : 0) + (view.visibleColumns.Count - pics) * line + pics * Math.Max(line, 32) + 6;
                return new Size(Math.Max(s.Width, 16), Math.Max(s.Height, need));
            }
        }
        int PerRow
        {
            get
            {
                if (view.SingleLine) return int.MaxValue;
                int w = ClientSize.Width - view.CardHorzInterval;
                return Math.Max(1, w / (Card.Width + view.CardHorzInterval));
            }
        }

        public Rectangle CardBounds(int h)
        {
            int per = PerRow, row = view.SingleLine ? 0 : h / per, col = view.SingleLine ? h : h % per;
            var s = Card;
            return new Rectangle(AutoScrollPosition.X + view.CardHorzInterval + col * (s.Width + view.CardHorzInterval),
                AutoScrollPosition.Y + view.CardVertInterval + row * (s.Height + view.CardVertInterval), s.Width, s.Height);
        }

        public void Rebuild()
        {
            view.EnsureRows();
            int n = view.RowCount;
            var s = Card;
            if (view.SingleLine) AutoScrollMinSize = new Size(view.CardHorzInterval + n * (s.Width + view.CardHorzInterval), 0);
            else
            {
                int rows = (n + PerRow - 1) / PerRow;
                AutoScrollMinSize = new Size(0, view.CardVertInterval + rows * (s.Height + view.CardVertInterval));
            }
            Invalidate();
        }

        protected override void OnResize(EventArgs e) { base.OnResize(e); if (view != null) Rebuild(); }

        public IEnumerable<int> VisibleCardHandles()
        {
            int n = view.RowCount;
            for (int h = 0; h < n; h++)
            {
                var r = CardBounds(h);
                if (r.IntersectsWith(ClientRectangle)) yield return h;
                else if (!view.SingleLine && r.Top > ClientRectangle.Bottom) yield break;
            }
        }
        public bool IsCardVisible(int h) { return h >= 0 && h < view.RowCount && CardBounds(h).IntersectsWith(ClientRectangle); }
        public int FirstVisibleRecord { get { foreach (int h in VisibleCardHandles()) return h; return 0; } }

        public int CardAt(Point p)
        {
            foreach (int h in VisibleCardHandles()) if (CardBounds(h).Contains(p)) return h;
            return -1;
        }

        public LayoutViewCard CardInfo(int h)
        {
            var r = CardBounds(h);
            var c = new LayoutViewCard { RowHandle = h, Name = "Card" + h };
            c.SetBounds(r, new DevExpress.XtraLayout.Utils.Padding(view.CardHorzInterval / 2, view.CardHorzInterval / 2, view.CardVertInterval / 2, view.CardVertInterval / 2));
            return c;
        }

        /// <summary>Field rectangles of a card: the caption line, one line per text field, pictures share the rest.</summary>
        public List<KeyValuePair<GridColumn, Rectangle>> FieldBounds(int h, Rectangle card)
        {
            var res = new List<KeyValuePair<GridColumn, Rectangle>>();
            var cols = view.visibleColumns.ToList();
            int line = Font.Height + 4;
            Rectangle inner = Rectangle.Inflate(card, -3, -3);
            if (view.ShowCardCaption) { inner.Y += line; inner.Height -= line; }
            var pics = cols.Where(IsPicture).ToList();
            int textH = (cols.Count - pics.Count) * line;
            int picH = pics.Count > 0 ? Math.Max(line, (inner.Height - textH) / pics.Count) : 0;
            int y = inner.Y;
            foreach (var c in cols)
            {
                int hgt = IsPicture(c) ? picH : line;
                res.Add(new KeyValuePair<GridColumn, Rectangle>(c, new Rectangle(inner.X, y, inner.Width, hgt)));
                y += hgt;
            }
            return res;
        }

        bool IsPicture(GridColumn c)
        {
            if (c.ColumnEdit is RepositoryItemPictureEdit) return true;
            Type t = view.FieldType(c.FieldName);
            return t == typeof(byte[]) || (t != null && typeof(Image).IsAssignableFrom(t));
        }

        public GridColumn FieldAt(int h, Point p)
        {
            foreach (var kv in FieldBounds(h, CardBounds(h))) if (kv.Value.Contains(p)) return kv.Key;
            return null;
        }

        public void EnsureVisible(int h)
        {
            if (h < 0 || h >= view.RowCount) return;
            var r = CardBounds(h);
            if (ClientRectangle.Contains(r)) return;
            var pos = new Point(-AutoScrollPosition.X, -AutoScrollPosition.Y);
            if (view.SingleLine) pos.X += r.Left < 0 ? r.Left - view.CardHorzInterval : r.Right - ClientSize.Width + view.CardHorzInterval;
            else pos.Y += r.Top < 0 ? r.Top - view.CardVertInterval : r.Bottom - ClientSize.Height + view.CardVertInterval;
            AutoScrollPosition = pos;
            Invalidate();
        }

        public void ScrollToRecord(int h)
        {
            if (h < 0 || h >= view.RowCount) return;
            var r = CardBounds(h);
            var pos = new Point(-AutoScrollPosition.X, -AutoScrollPosition.Y);
            if (view.SingleLine) pos.X += r.Left - view.CardHorzInterval; else pos.Y += r.Top - view.CardVertInterval;
            AutoScrollPosition = pos;
            Invalidate();
        }

        protected override void OnScroll(ScrollEventArgs se)
        {
            base.OnScroll(se);
            Invalidate();
            int f = FirstVisibleRecord;
            if (f != lastFirst) { int p = lastFirst; lastFirst = f; view.RaiseVisibleRecordIndexChanged(f, p); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var bg = view.Appearance.ViewBackground;
            if (bg.Options.UseBackColor && !bg.BackColor.IsEmpty && bg.BackColor.A == 255) using (var b = new SolidBrush(bg.BackColor)) e.Graphics.FillRectangle(b, ClientRectangle);
            var cache = new GraphicsCache(e);
            foreach (int h in VisibleCardHandles()) PaintCard(e.Graphics, cache, h);
        }

        void PaintCard(Graphics g, GraphicsCache cache, int h)
        {
            Rectangle r = CardBounds(h);
            bool sel = view.IsRowSelected(h), foc = h == view.FocusedRowHandle;
            var cardApp = view.Appearance.Card;
            Color back = cardApp.Options.UseBackColor && cardApp.BackColor.A == 255 ? cardApp.BackColor : SystemColors.Window;
            using (var b = new SolidBrush(sel ? Color.FromArgb(220, 232, 252) : back)) g.FillRectangle(b, r);
            using (var p = new Pen(sel || foc ? SystemColors.Highlight : SystemColors.ControlDark)) g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1);
            Color fore = cardApp.Options.UseForeColor ? cardApp.ForeColor : SystemColors.WindowText;
            if (view.ShowCardCaption)
                TextRenderer.DrawText(g, view.CardCaption(h), Font, new Rectangle(r.X + 3, r.Y + 2, r.Width - 6, Font.Height + 2), fore, TextFormatFlags.EndEllipsis | TextFormatFlags.Left);
            foreach (var kv in FieldBounds(h, r))
            {
                GridColumn c = kv.Key;
                object v = view.GetRowCellValue(h, c);
                string text = view.GetDisplayTextCore(h, c, v);
                var a = new AppearanceObject();
                a.Assign(view.Appearance.FieldValue);
                if (!a.Options.UseForeColor) a.ForeColor = fore;
                if (!a.HasFont) a.Font = Font;
                var args = new RowCellCustomDrawEventArgs(cache, kv.Value, a, h, c, v, text);
                if (view.RaiseCustomDrawField(args)) continue;
                Rectangle fr = kv.Value;
                var lvc = c as DevExpress.XtraGrid.Views.Layout.LayoutViewColumn;
                bool showCaption = lvc == null || lvc.LayoutViewField.TextVisible;
                if (IsPicture(c))
                {
                    Image img = CachedImage(v);
                    if (img != null) DrawZoomed(g, img, fr);
                }
                else
                {
                    string s = showCaption && c.OptionsColumn.ShowCaption && !string.IsNullOrEmpty(c.Caption) ? c.Caption + ": " + args.DisplayText : args.DisplayText;
                    TextRenderer.DrawText(g, s, a.Font, fr, a.ForeColor, TextFormatFlags.EndEllipsis | TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
                }
            }
        }

        static readonly System.Runtime.CompilerServices.ConditionalWeakTable<byte[], Image> decoded = new System.Runtime.CompilerServices.ConditionalWeakTable<byte[], Image>();
        /// <summary>An image from a field value; byte arrays are decoded once.</summary>
        internal static Image CachedImage(object v)
        {
            if (v is byte[] b) return b.Length == 0 ? null : decoded.GetValue(b, x => RepositoryItemPictureEdit.ToImage(x));
            return RepositoryItemPictureEdit.ToImage(v);
        }

        static void DrawZoomed(Graphics g, Image img, Rectangle r)
        {
            if (r.Width <= 0 || r.Height <= 0 || img.Width <= 0 || img.Height <= 0) return;
            double k = Math.Min((double)r.Width / img.Width, (double)r.Height / img.Height);
            int w = (int)(img.Width * k), hh = (int)(img.Height * k);
            g.DrawImage(img, r.X + (r.Width - w) / 2, r.Y + (r.Height - hh) / 2, w, hh);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            Focus();
            int h = CardAt(e.Location);
            if (h >= 0 && (e.Button == MouseButtons.Left || !view.IsRowSelected(h))) SelectByUser(h, ModifierKeys);
            base.OnMouseDown(e);
        }

        void SelectByUser(int h, Keys mods)
        {
            var sel = new HashSet<int>(view.GetSelectedRows());
            bool multi = view.MultiSelectEnabled;
            if (multi && (mods & Keys.Control) != 0) { if (!sel.Remove(h)) sel.Add(h); anchorRow = h; }
            else if (multi && (mods & Keys.Shift) != 0 && anchorRow >= 0)
            {
                sel.Clear();
                for (int i = Math.Min(anchorRow, h); i <= Math.Max(anchorRow, h); i++) sel.Add(i);
            }
            else { sel.Clear(); sel.Add(h); anchorRow = h; }
            view.SetSelectionFromDisplay(sel, h);
            EnsureVisible(h);
            Invalidate();
        }

        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode) { case Keys.Left: case Keys.Right: case Keys.Up: case Keys.Down: case Keys.Home: case Keys.End: return true; }
            return base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            int n = view.RowCount, h = view.FocusedRowHandle, per = view.SingleLine ? 1 : PerRow, t = h;
            switch (e.KeyCode)
            {
                case Keys.Left: t = h - 1; break;
                case Keys.Right: t = h + 1; break;
                case Keys.Up: t = view.SingleLine ? h - 1 : h - per; break;
                case Keys.Down: t = view.SingleLine ? h + 1 : h + per; break;
                case Keys.Home: t = 0; break;
                case Keys.End: t = n - 1; break;
                case Keys.A: if (e.Control) { view.SelectAll(); Invalidate(); } break;
            }
            if (t != h && t >= 0 && t < n) SelectByUser(t, e.Modifiers);
            base.OnKeyDown(e);
        }
    }
}

namespace DevExpress.XtraGrid.Views.Layout
{
    public enum LayoutViewMode { SingleRecord = 0, Row = 1, Column = 2, MultiRow = 3, MultiColumn = 4, Carousel = 5 }
    public enum LayoutCardArrangeRule { ShowWholeCards = 0, AllowPartialCards = 1 }
    public enum ScrollBarOrientation { Default = 0, Horizontal = 1, Vertical = 2 }
    public enum LayoutCardSizeItem { Default }
    public enum LayoutItemDifferenceType { ItemVisibility, ControlContent, ItemSize }

    public class LayoutView : CardViewBase, DevExpress.XtraLayout.ILayoutControl
    {
        LayoutViewCard templateCard;
        public LayoutView() { }
        public LayoutView(GridControl grid) : this() { GridControl = grid; }

        public new LayoutViewColumnCollection Columns { get { return LayoutColumns; } }
        LayoutViewColumnCollection layoutColumns;
        LayoutViewColumnCollection LayoutColumns { get { return layoutColumns ?? (layoutColumns = new LayoutViewColumnCollection(base.Columns)); } }
        protected override GridColumn CreateColumn() { return new LayoutViewColumn(); }

        public LayoutViewOptionsView OptionsView { get; } = new LayoutViewOptionsView();
        public LayoutViewOptionsBehavior OptionsBehavior { get; } = new LayoutViewOptionsBehavior();
        public LayoutViewOptionsSelection OptionsSelection { get; } = new LayoutViewOptionsSelection();
        public LayoutViewOptionsCustomization OptionsCustomization { get; } = new LayoutViewOptionsCustomization();
        public LayoutViewOptionsHeaderPanel OptionsHeaderPanel { get; } = new LayoutViewOptionsHeaderPanel();
        public LayoutViewOptionsMultiRecordMode OptionsMultiRecordMode { get; } = new LayoutViewOptionsMultiRecordMode();
        public LayoutViewOptionsCarouselMode OptionsCarouselMode { get; } = new LayoutViewOptionsCarouselMode();
        public LayoutViewOptionsItemText OptionsItemText { get; } = new LayoutViewOptionsItemText();
        public Size CardMinSize { get; set; } = new Size(200, 20);
        DevExpress.XtraLayout.LayoutPaintStyle DevExpress.XtraLayout.ILayoutControl.PaintStyle { get { return new DevExpress.XtraLayout.LayoutPaintStyle(); } }
        public LayoutViewCard TemplateCard { get { return templateCard ?? (templateCard = new LayoutViewCard()); } set { templateCard = value; } }

        internal override bool MultiSelectEnabled { get { return OptionsSelection.MultiSelect; } }
        /// <summary>
        /// Editable is only reported here, since the cards in this stub open no in-place editors,
        /// whereas DevExpress lets users edit field values on the card.
        /// </summary>
        internal override bool EditableEnabled { get { return OptionsBehavior.Editable; } }
        internal override Size CardSize { get { return CardMinSize; } }
        internal override bool ShowCardCaption { get { return OptionsView.ShowCardCaption; } }
        /// <summary>
        /// Row and Carousel both become one horizontal strip of cards, and every other mode wraps
        /// cards into rows. DevExpress draws Carousel as a carousel, shows one card in SingleRecord
        /// and a single column of cards in Column mode.
        /// </summary>
        internal override bool SingleLine { get { return OptionsView.ViewMode == LayoutViewMode.Row || OptionsView.ViewMode == LayoutViewMode.Carousel; } }

        /// <summary>
        /// Never raised in this stub, so differences that handlers add to CardDifferences change no
        /// card; DevExpress raises it for each card so that a card's layout can differ from the
        /// template.
        /// </summary>
        public event LayoutViewCustomCardLayoutEventHandler CustomCardLayout;

        public LayoutViewHitInfo CalcHitInfo(Point pt) { return CalcHitInfoCore(pt); }
        public LayoutViewHitInfo CalcHitInfo(int x, int y) { return CalcHitInfoCore(new Point(x, y)); }
        public LayoutViewInfo GetViewInfo() { return ViewInfoCore(); }
        public void ZoomView() { }
        /// <summary>
        /// Empty in this stub; in DevExpress it opens the layout customization form.
        /// </summary>
        public void ShowCustomization() { }
    }

    /// <summary>The template card / an on-screen card: name, bounds, spacing and the painting info.</summary>
    public class LayoutViewCard : Component, ISupportInitialize
    {
        Rectangle bounds;
        public LayoutViewCard() { ViewInfo = new LayoutViewCardViewInfo(this); OptionsItemText = new LayoutViewOptionsItemText(); Padding = new DevExpress.XtraLayout.Utils.Padding(0); Spacing = new DevExpress.XtraLayout.Utils.Padding(0); }
        public string Name { get; set; }
        public string Text { get; set; }
        public int RowHandle { get; internal set; } = GridControl.InvalidRowHandle;
        public GroupElementLocation ExpandButtonLocation { get; set; }
        public Locations TextLocation { get; set; }
        public bool GroupBordersVisible { get; set; } = true;
        public bool AllowDrawBackground { get; set; } = true;
        public Size Size { get; set; }
        public DevExpress.XtraLayout.Utils.Padding Padding { get; set; }
        public DevExpress.XtraLayout.Utils.Padding Spacing { get; set; }
        public LayoutViewOptionsItemText OptionsItemText { get; private set; }
        public LayoutViewCardViewInfo ViewInfo { get; private set; }
        public bool VisibleRow { get; set; } = true;
        public Rectangle Bounds { get { return bounds; } }
        public int X { get { return bounds.X; } }
        public int Y { get { return bounds.Y; } }
        public int Width { get { return bounds.Width; } }
        public int Height { get { return bounds.Height; } }
        public void BeginInit() { }
        public void EndInit() { }
        internal void SetBounds(Rectangle r, DevExpress.XtraLayout.Utils.Padding spacing) { bounds = r; Size = r.Size; Spacing = spacing; ViewInfo.Bounds = r; }
    }

    public class LayoutViewCardViewInfo : StyleObjectInfoArgs
    {
        internal LayoutViewCardViewInfo(LayoutViewCard card) { Card = card; }
        public LayoutViewCard Card { get; private set; }
    }

    /// <summary>The layout item of a column on the cards: caption visibility and size constraints.</summary>
    public class LayoutViewField : DevExpress.XtraLayout.LayoutControlItem
    {
        public GridColumn Column { get; internal set; }
        public string FieldName { get { return Column?.FieldName; } }
    }

    public class LayoutViewColumn : GridColumn
    {
        LayoutViewField layoutViewField;
        public LayoutViewField LayoutViewField
        {
            get { if (layoutViewField == null) { layoutViewField = new LayoutViewField { Column = this, Name = "layoutViewField_" + Name }; } return layoutViewField; }
            set { layoutViewField = value; if (value != null) value.Column = this; }
        }
        internal override void AssignFrom(GridColumn c)
        {
            base.AssignFrom(c);
            if (c is LayoutViewColumn l) layoutViewField = l.layoutViewField;
        }
    }

    /// <summary>The columns of a layout view, typed as layout view columns.</summary>
    public class LayoutViewColumnCollection : IEnumerable<LayoutViewColumn>
    {
        readonly GridColumnCollection inner;
        internal LayoutViewColumnCollection(GridColumnCollection inner) { this.inner = inner; }
        public LayoutViewColumn this[int index] { get { return inner[index] as LayoutViewColumn; } }
        public LayoutViewColumn this[string fieldName] { get { return inner[fieldName] as LayoutViewColumn; } }
        public int Count { get { return inner.Count; } }
        public LayoutViewColumn ColumnByFieldName(string fieldName) { return inner.ColumnByFieldName(fieldName) as LayoutViewColumn; }
        public LayoutViewColumn ColumnByName(string name) { return inner.ColumnByName(name) as LayoutViewColumn; }
        public void Add(LayoutViewColumn c) { inner.Add(c); }
        public void AddRange(GridColumn[] columns) { inner.AddRange(columns); }
        public LayoutViewColumn AddField(string fieldName) { return (LayoutViewColumn)inner.AddField(fieldName); }
        public void Clear() { inner.Clear(); }
        public void Remove(GridColumn c) { inner.Remove(c); }
        public bool Contains(GridColumn c) { return inner.Contains(c); }
        public IEnumerator<LayoutViewColumn> GetEnumerator() { foreach (GridColumn c in inner) yield return c as LayoutViewColumn; }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
        public static implicit operator GridColumnCollection(LayoutViewColumnCollection c) { return c.inner; }
    }

    public class LayoutViewOptionsView
    {
        public LayoutViewMode ViewMode { get; set; } = LayoutViewMode.MultiRow;
        public LayoutCardArrangeRule CardArrangeRule { get; set; }
        public ContentAlignment ContentAlignment { get; set; } = ContentAlignment.TopLeft;
        public bool AllowHotTrackFields { get; set; } = true;
        public bool ShowCardCaption { get; set; } = true;
        public bool ShowCardExpandButton { get; set; } = true;
        public bool ShowCardLines { get; set; } = true;
        public bool ShowCardBorderIfCaptionHidden { get; set; } = true;
        public bool ShowCardFieldBorders { get; set; }
        public bool ShowFieldHints { get; set; } = true;
        public bool ShowHeaderPanel { get; set; } = true;
        public bool ShowFilterPanel { get; set; }
        public ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public int PartialCardWrapThreshold { get; set; }
        public bool ShowEmptyFields { get; set; } = true;
        public bool ShowFieldCaptions { get; set; } = true;
    }

    public class LayoutViewOptionsBehavior
    {
        public bool Editable { get; set; } = true;
        public ScrollVisibility ScrollVisibility { get; set; } = ScrollVisibility.Auto;
        public bool AllowExpandCollapse { get; set; } = true;
        public bool AllowSwitchViewModes { get; set; } = true;
        public bool AllowRuntimeCustomization { get; set; } = true;
        public bool AutoFocusCardOnScrolling { get; set; }
        public bool AutoSelectAllInEditor { get; set; } = true;
        public bool ReadOnly { get; set; }
        public bool KeepFocusedRowOnUpdate { get; set; } = true;
        public bool AllowPanCards { get; set; } = true;
    }

    public class LayoutViewOptionsSelection
    {
        public bool MultiSelect { get; set; }
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool EnableAppearanceHideSelection { get; set; } = true;
        public bool EnableAppearanceFocusedRow { get; set; } = true;
    }

    public class LayoutViewOptionsCustomization
    {
        public bool AllowFilter { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool ShowGroupCardCaptions { get; set; } = true;
        public bool ShowGroupCards { get; set; } = true;
        public bool ShowGroupFields { get; set; } = true;
        public bool ShowGroupHiddenItems { get; set; } = true;
        public bool ShowGroupLayout { get; set; } = true;
        public bool ShowGroupLayoutTreeView { get; set; } = true;
        public bool ShowGroupView { get; set; } = true;
        public bool ShowResetShrinkButtons { get; set; } = true;
        public bool ShowSaveLoadLayoutButtons { get; set; } = true;
    }

    public class LayoutViewOptionsHeaderPanel
    {
        public bool ShowCustomizeButton { get; set; } = true;
        public bool ShowPanButton { get; set; } = true;
        public bool ShowCarouselModeButton { get; set; } = true;
        public bool ShowColumnModeButton { get; set; } = true;
        public bool ShowMultiColumnModeButton { get; set; } = true;
        public bool ShowMultiRowModeButton { get; set; } = true;
        public bool ShowRowModeButton { get; set; } = true;
        public bool ShowSingleModeButton { get; set; } = true;
        public bool EnableCustomizeButton { get; set; } = true;
        public bool EnablePanButton { get; set; } = true;
    }

    public class LayoutViewOptionsMultiRecordMode
    {
        public ScrollBarOrientation MultiRowScrollBarOrientation { get; set; }
        public ScrollBarOrientation MultiColumnScrollBarOrientation { get; set; }
        public int MaxCardColumns { get; set; } = -1;
        public int MaxCardRows { get; set; } = -1;
        public bool StretchCardToViewHeight { get; set; }
        public bool StretchCardToViewWidth { get; set; }
    }

    public class LayoutViewOptionsCarouselMode
    {
        public int CardCount { get; set; } = 10;
        public bool StretchCardToViewHeight { get; set; }
        public bool StretchCardToViewWidth { get; set; }
    }

    public class LayoutViewOptionsItemText
    {
        public int TextToControlDistance { get; set; } = 5;
        public bool AlignControlsWithHiddenText { get; set; }
    }

    public delegate void LayoutViewCustomCardLayoutEventHandler(object sender, LayoutViewCustomCardLayoutEventArgs e);

    public class LayoutViewCustomCardLayoutEventArgs : EventArgs
    {
        public LayoutViewCustomCardLayoutEventArgs(int rowHandle) { RowHandle = rowHandle; CardDifferences = new LayoutViewCardDifferences(); }
        public int RowHandle { get; private set; }
        public LayoutViewCardDifferences CardDifferences { get; private set; }
    }

    public class LayoutViewCardDifferences
    {
        readonly List<Tuple<string, LayoutItemDifferenceType, object>> items = new List<Tuple<string, LayoutItemDifferenceType, object>>();
        public void AddItemDifference(string itemName, LayoutItemDifferenceType type, object value) { items.Add(Tuple.Create(itemName, type, value)); }
        public int Count { get { return items.Count; } }
    }
}

namespace DevExpress.XtraGrid.Views.Layout.Events
{
    public delegate void LayoutViewVisibleRecordIndexChangedEventHandler(object sender, LayoutViewVisibleRecordIndexChangedEventArgs e);

    public class LayoutViewVisibleRecordIndexChangedEventArgs : EventArgs
    {
        public LayoutViewVisibleRecordIndexChangedEventArgs(int visibleRecordIndex, int prevVisibleRecordIndex) { VisibleRecordIndex = visibleRecordIndex; PrevVisibleRecordIndex = prevVisibleRecordIndex; }
        public int VisibleRecordIndex { get; private set; }
        public int PrevVisibleRecordIndex { get; private set; }
    }
}

namespace DevExpress.XtraGrid.Views.Layout.ViewInfo
{
    public enum LayoutViewHitTest { None = 0, CardsArea, Card, CardCaption, CardExpandButton, Field, FieldCaption, FieldValue, FieldPopupActionArea, HeaderPanel, FilterPanel, LayoutItem }

    public class LayoutViewHitInfo
    {
        public LayoutViewHitInfo() { RowHandle = GridControl.InvalidRowHandle; }
        public LayoutViewHitTest HitTest { get; set; }
        public int RowHandle { get; set; }
        public int VisibleIndex { get { return RowHandle; } }
        public Point HitPoint { get; set; }
        public BaseView View { get; set; }
        public GridColumn Column { get; set; }
        public GridColumn HitField { get; set; }
        public LayoutViewCard HitCard { get; set; }
        public bool InBounds { get; set; }
        public bool InCard { get { return RowHandle >= 0; } }
        public bool InField { get { return HitField != null; } }
        public bool InFieldValue { get { return HitTest == LayoutViewHitTest.FieldValue; } }
        public bool InCardCaption { get { return HitTest == LayoutViewHitTest.CardCaption; } }
        public bool IsValid { get { return HitTest != LayoutViewHitTest.None; } }
        public override string ToString() { return HitTest.ToString(); }
    }

    public class LayoutViewInfo
    {
        readonly CardViewBase view;
        internal LayoutViewInfo(CardViewBase view) { this.view = view; VisibleCards = new List<LayoutViewCard>(); }
        public List<LayoutViewCard> VisibleCards { get; private set; }
        public Rectangle Bounds { get { return view.cards != null ? view.cards.ClientRectangle : Rectangle.Empty; } }
        public Rectangle ViewRects { get { return Bounds; } }
        public Rectangle ClientBounds { get { return Bounds; } }
        public BaseView View { get { return view; } }
    }
}

namespace DevExpress.XtraGrid.Views.Card
{
    public enum CardCaptionButtonLocation { Default }

    public class CardView : CardViewBase
    {
        public CardView() { }
        public CardView(GridControl grid) : this() { GridControl = grid; }
        public CardOptionsView OptionsView { get; } = new CardOptionsView();
        public CardOptionsBehavior OptionsBehavior { get; } = new CardOptionsBehavior();
        public CardOptionsSelection OptionsSelection { get; } = new CardOptionsSelection();
        public int CardWidth { get; set; } = 200;
        public int CardInterval { get { return CardHorzInterval; } set { CardHorzInterval = CardVertInterval = value; } }
        public int FocusedCardTopFieldIndex { get; set; }
        internal override bool MultiSelectEnabled { get { return OptionsSelection.MultiSelect; } }
        internal override bool EditableEnabled { get { return OptionsBehavior.Editable; } }
        internal override Size CardSize { get { return new Size(CardWidth, Math.Max(1, visibleColumns.Count + 1) * 20 + 8); } }
        internal override bool ShowCardCaption { get { return true; } }
        public LayoutViewHitInfo CalcHitInfo(Point pt) { return CalcHitInfoCore(pt); }
        public LayoutViewInfo GetViewInfo() { return ViewInfoCore(); }
    }

    public class CardOptionsView
    {
        public bool ShowCardExpandButton { get; set; } = true;
        public bool ShowHorzScrollBar { get; set; } = true;
        public bool ShowQuickCustomizeButton { get; set; } = true;
        public bool ShowCardCaption { get; set; } = true;
        public bool ShowLines { get; set; } = true;
        public bool ShowEmptyFields { get; set; } = true;
        public bool ShowFieldCaptions { get; set; } = true;
    }
    public class CardOptionsBehavior
    {
        public bool Editable { get; set; } = true;
        public bool AutoHorzWidth { get; set; }
        public bool FieldAutoHeight { get; set; }
        public bool Sizeable { get; set; } = true;
    }
    public class CardOptionsSelection { public bool MultiSelect { get; set; } }
}

namespace DevExpress.XtraGrid.Views.Tile
{
    public class TileView : CardViewBase
    {
        public TileView() { }
        public TileView(GridControl grid) : this() { GridControl = grid; }
        public TileViewOptionsTiles OptionsTiles { get; } = new TileViewOptionsTiles();
        public TileViewOptionsSelection OptionsSelection { get; } = new TileViewOptionsSelection();
        internal override bool MultiSelectEnabled { get { return OptionsSelection.MultiSelect; } }
        /// <summary>
        /// Tiles here are plain cards of ItemSize showing the visible columns as fields, and
        /// OptionsTiles.RowCount and ColumnCount are not read; DevExpress builds tiles from a tile
        /// template instead.
        /// </summary>
        internal override Size CardSize { get { return OptionsTiles.ItemSize; } }
        public LayoutViewHitInfo CalcHitInfo(Point pt) { return CalcHitInfoCore(pt); }
    }
    public class TileViewOptionsTiles
    {
        public Size ItemSize { get; set; } = new Size(248, 120);
        public int RowCount { get; set; }
        public int ColumnCount { get; set; }
    }
    public class TileViewOptionsSelection { public bool MultiSelect { get; set; } }
}
