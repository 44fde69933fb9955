// Stand-in for DevExpress WinForms (DevExpress.XtraLayout, .Utils), written from the suite's callers.
// Only the layout items the grid's layout cards use: positions, sizes, padding, visibility, moving.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using DevExpress.Utils.Drawing;

namespace DevExpress.XtraLayout.Utils
{
    /// <summary>Padding of a layout item (left, right, top, bottom).</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public struct Padding
    {
        public Padding(int all) : this(all, all, all, all) { }
        public Padding(int left, int right, int top, int bottom) { Left = left; Right = right; Top = top; Bottom = bottom; }
        public int Left { get; set; }
        public int Right { get; set; }
        public int Top { get; set; }
        public int Bottom { get; set; }
        public int All { get { return Left == Right && Left == Top && Left == Bottom ? Left : -1; } set { Left = Right = Top = Bottom = value; } }
        public int Width { get { return Left + Right; } }
        public int Height { get { return Top + Bottom; } }
        public static readonly Padding Empty = new Padding(0);
        public static implicit operator System.Windows.Forms.Padding(Padding p) { return new System.Windows.Forms.Padding(p.Left, p.Top, p.Right, p.Bottom); }
        public static implicit operator Padding(System.Windows.Forms.Padding p) { return new Padding(p.Left, p.Right, p.Top, p.Bottom); }
        public override string ToString() { return string.Format("{0}, {1}, {2}, {3}", Left, Right, Top, Bottom); }
    }
    public enum LayoutVisibility { Always = 0, Never = 1, OnlyInCustomization = 2, OnlyInRuntime = 3 }
    public enum InsertType { Left = 0, Right = 1, Top = 2, Bottom = 3 }
    public enum LayoutType { Horizontal, Vertical }
}

namespace DevExpress.XtraLayout
{
    using DevExpress.XtraLayout.Utils;

    public enum SizeConstraintsType { Default = 0, SupportHorzAlignment, Custom }
    public enum TextLocation { Default = 0, Top, Left, Right, Bottom }

    /// <summary>Paint style of a layout container: hands out plain painters.</summary>
    public class LayoutPaintStyle
    {
        public virtual ObjectPainter GetPainter(object item) { return new ObjectPainter(PainterKind.Panel); }
    }

    /// <summary>A container of layout items (LayoutView implements it).</summary>
    public interface ILayoutControl
    {
        LayoutPaintStyle PaintStyle { get; }
    }

    /// <summary>Common part of layout items: bounds, size limits, padding, visibility, text.</summary>
    public class BaseLayoutItem : Component, ISupportInitialize
    {
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
        public BaseLayoutItem() { Visibility = LayoutVisibility.Always; TextVisible = true; AppearanceItemCaption = new DevExpress.Utils.AppearanceObject(); }
        public string Name { get; set; }
        public string Text { get; set; }
        public string CustomizationFormText { get; set; }
        public bool TextVisible { get; set; }
        public TextLocation TextLocation { get; set; }
        public Size TextSize { get; set; }
        public int TextToControlDistance { get; set; }
        public Point Location { get; set; }
        public Size Size { get; set; }
        public Rectangle Bounds { get { return new Rectangle(Location, Size); } }
        public int Width { get { return Size.Width; } set { Size = new Size(value, Size.Height); } }
        public int Height { get { return Size.Height; } set { Size = new Size(Size.Width, value); } }
        public Padding Padding { get; set; }
        public Padding Spacing { get; set; }
        public LayoutVisibility Visibility { get; set; }
        public bool AllowHotTrack { get; set; }
        public bool AllowHtmlStringInCaption { get; set; }
        public DevExpress.Utils.AppearanceObject AppearanceItemCaption { get; private set; }
        public LayoutControlGroup Parent { get; internal set; }
        public object Tag { get; set; }

        /// <summary>Places this item next to another (left/right/above/below).</summary>
        public virtual void Move(BaseLayoutItem baseItem, InsertType insertType)
        {
            // Move in this stub only sets this item's Location from the base item's bounds; it
            // leaves sizes, the group's Items list and every other item unchanged. In DevExpress,
            // moving an item rearranges the layout so that neighbouring items make room for it.
            // For example, a base item at (10,20) sized 100x30 with InsertType.Right places this
            // item at (110,20), even if it overlaps other items.
            if (baseItem == null) return;
            var b = baseItem.Bounds;
            switch (insertType)
            {
                case InsertType.Left: Location = new Point(b.Left - Size.Width, b.Top); break;
                case InsertType.Right: Location = new Point(b.Right, b.Top); break;
                case InsertType.Top: Location = new Point(b.Left, b.Top - Size.Height); break;
                case InsertType.Bottom: Location = new Point(b.Left, b.Bottom); break;
            }
            Moved?.Invoke(this, EventArgs.Empty);
        }
        public event EventHandler Moved;
    }

    /// <summary>A layout item holding a control (or a field in a layout card).</summary>
    public class LayoutControlItem : BaseLayoutItem
    {
        public LayoutControlItem() { SizeConstraintsType = SizeConstraintsType.Default; }
        public System.Windows.Forms.Control Control { get; set; }
        public SizeConstraintsType SizeConstraintsType { get; set; }
        public Size MinSize { get; set; }
        public Size MaxSize { get; set; }
        public DevExpress.Utils.HorzAlignment ControlAlignment { get; set; }
    }
    public class EmptySpaceItem : BaseLayoutItem { }

    /// <summary>A group of layout items.</summary>
    public class LayoutControlGroup : BaseLayoutItem
    {
        readonly List<BaseLayoutItem> items = new List<BaseLayoutItem>();
        public IList<BaseLayoutItem> Items { get { return items; } }
        public bool GroupBordersVisible { get; set; } = true;
        public bool ExpandButtonVisible { get; set; }
        public bool Expanded { get; set; } = true;
        public LayoutType DefaultLayoutType { get; set; }
        public void AddItem(BaseLayoutItem item) { if (item == null || items.Contains(item)) return; items.Add(item); item.Parent = this; }
        public void Remove(BaseLayoutItem item) { if (items.Remove(item)) item.Parent = null; }
        public void AddItem(BaseLayoutItem item, BaseLayoutItem baseItem, InsertType insertType) { AddItem(item); item.Move(baseItem, insertType); }
    }
}
