// Stand-in for DevExpress WinForms (DevExpress.XtraGrid.Views.Grid.ViewInfo), written from the suite's callers:
// hit information of a point in a grid view and the on-screen bounds of its rows, cells and column headers.
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils.Drawing;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    /// <summary>Where a point lies in a grid view. RowCell is 6: the callers compare the number.</summary>
    public enum GridHitTest
    {
        None = 0, ColumnButton = 1, ColumnEdge = 2, Column = 3, ColumnPanel = 4, ColumnFilterButton = 5, RowCell = 6,
        RowIndicator = 7, RowGroupButton = 8, Row = 9, RowPreview = 10, RowDetail = 11, EmptyRow = 12, GroupPanel = 13,
        FilterPanel = 14, Footer = 15, RowFooter = 16, VScrollBar = 17, HScrollBar = 18, MasterTabPageHeader = 19
    }

    public class GridHitInfo
    {
        public GridHitInfo() { RowHandle = GridControl.InvalidRowHandle; }
        public GridHitTest HitTest { get; set; }
        public int RowHandle { get; set; }
        public GridColumn Column { get; set; }
        public Point HitPoint { get; set; }
        public BaseView View { get; set; }
        public bool InRow { get { return HitTest == GridHitTest.RowCell || HitTest == GridHitTest.RowIndicator || HitTest == GridHitTest.Row || HitTest == GridHitTest.RowPreview || HitTest == GridHitTest.RowDetail; } }
        public bool InRowCell { get { return HitTest == GridHitTest.RowCell; } }
        public bool InColumn { get { return HitTest == GridHitTest.Column || HitTest == GridHitTest.ColumnEdge || HitTest == GridHitTest.ColumnFilterButton; } }
        public bool InColumnPanel { get { return InColumn || HitTest == GridHitTest.ColumnPanel || HitTest == GridHitTest.ColumnButton; } }
        public bool InGroupPanel { get { return HitTest == GridHitTest.GroupPanel; } }
        public bool InFilterPanel { get { return HitTest == GridHitTest.FilterPanel; } }
        public bool InDetailArea { get { return HitTest == GridHitTest.RowDetail; } }
        /// <summary>
        /// Always false in this stub, which has no group rows; in DevExpress it is true when the
        /// point lies on a group row.
        /// </summary>
        public bool InGroupRow { get { return false; } }
        public bool IsValid { get { return HitTest != GridHitTest.None; } }
        public override string ToString() { return HitTest.ToString(); }
    }

    public class GridRowInfo
    {
        public int RowHandle { get; internal set; }
        public Rectangle Bounds { get; internal set; }
        public Rectangle DataBounds { get { return Bounds; } }
        public Rectangle TotalBounds { get { return Bounds; } }
    }

    public class GridCellInfo
    {
        public int RowHandle { get; internal set; }
        public GridColumn Column { get; internal set; }
        public Rectangle Bounds { get; internal set; }
        public Rectangle CellValueRect { get { return Bounds; } }
    }

    public class GridColumnInfoArgs : GraphicsInfoArgs
    {
        public GridColumn Column { get; internal set; }
    }

    public class GridColumnsInfo
    {
        readonly GridViewInfo owner;
        internal GridColumnsInfo(GridViewInfo owner) { this.owner = owner; }
        public GridColumnInfoArgs this[GridColumn column] { get { return owner.ColumnInfo(column); } }
    }

    /// <summary>On-screen geometry of a grid view, read from its display.</summary>
    public class GridViewInfo
    {
        readonly GridView view;
        public GridViewInfo(GridView view) { this.view = view; ColumnsInfo = new GridColumnsInfo(this); }
        public GridView View { get { return view; } }
        public GridColumnsInfo ColumnsInfo { get; private set; }
        public Rectangle Bounds { get { return view.Grid != null ? view.Grid.ClientRectangle : Rectangle.Empty; } }
        public Rectangle ViewRects { get { return Bounds; } }

        public GridRowInfo GetGridRowInfo(int rowHandle)
        {
            var g = view.Grid;
            // Negative handles give null here, whereas DevExpress uses negative handles for group
            // rows and returns row info for those that are on screen.
            if (g == null || rowHandle < 0 || rowHandle >= g.RowCount) return null;
            Rectangle r = g.GetRowDisplayRectangle(rowHandle, false);
            if (r.IsEmpty) return null;
            return new GridRowInfo { RowHandle = rowHandle, Bounds = r };
        }

        public GridCellInfo GetGridCellInfo(int rowHandle, GridColumn column)
        {
            var g = view.Grid;
            int ci = column == null ? -1 : view.visibleColumns.IndexOf(column);
            if (g == null || ci < 0 || rowHandle < 0 || rowHandle >= g.RowCount) return null;
            return new GridCellInfo { RowHandle = rowHandle, Column = column, Bounds = g.GetCellDisplayRectangle(ci, rowHandle, false) };
        }
        public GridCellInfo GetGridCellInfo(int rowHandle, int visibleColumnIndex)
        {
            return visibleColumnIndex >= 0 && visibleColumnIndex < view.visibleColumns.Count ? GetGridCellInfo(rowHandle, view.visibleColumns[visibleColumnIndex]) : null;
        }
        public GridCellInfo GetGridCellInfo(GridHitInfo hit) { return hit == null ? null : GetGridCellInfo(hit.RowHandle, hit.Column); }

        internal GridColumnInfoArgs ColumnInfo(GridColumn column)
        {
            var g = view.Grid;
            int ci = column == null ? -1 : view.visibleColumns.IndexOf(column);
            if (g == null || ci < 0) return null;
            return new GridColumnInfoArgs { Column = column, Bounds = g.GetCellDisplayRectangle(ci, -1, false) };
        }
    }
}
