// Stand-in for DevExpress WinForms (DevExpress.XtraGrid.Views.BandedGrid), written from the suite's callers:
// banded views are grid views whose columns sit in bands; rows show as in a GridView.
using System.Collections;
using System.ComponentModel;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid.Views.BandedGrid
{
    /// <summary>
    /// AdvBandedGridView adds nothing to BandedGridView in this stub. In DevExpress, its columns
    /// can span several rows inside a band, whereas here RowIndex and ColVIndex below are only
    /// stored.
    /// </summary>
    public class BandedGridView : GridView
    {
        public BandedGridView() { Bands = new GridBandCollection(); }
        public BandedGridView(GridControl grid) : this() { GridControl = grid; }
        public GridBandCollection Bands { get; private set; }
        protected override GridColumn CreateColumn() { return new BandedGridColumn(); }
    }

    public class AdvBandedGridView : BandedGridView
    {
        public AdvBandedGridView() { }
        public AdvBandedGridView(GridControl grid) : this() { GridControl = grid; }
    }

    public class BandedGridColumn : GridColumn
    {
        public GridBand OwnerBand { get; set; }
        public int RowIndex { get; set; }
        public int ColVIndex { get; set; }
    }

    public class GridBand : Component
    {
        public GridBand() { Columns = new ArrayList(); Children = new GridBandCollection(); Visible = true; }
        public string Caption { get; set; }
        public string Name { get; set; }
        public bool Visible { get; set; }
        public int VisibleIndex { get; set; }
        public int Width { get; set; }
        public ArrayList Columns { get; private set; }
        public GridBandCollection Children { get; private set; }
    }

    public class GridBandCollection : CollectionBase
    {
        public GridBand this[int index] { get { return (GridBand)List[index]; } }
        public GridBand Add(GridBand band) { List.Add(band); return band; }
        public GridBand AddBand(string caption) { return Add(new GridBand { Caption = caption }); }
        public void AddRange(GridBand[] bands) { foreach (var b in bands) List.Add(b); }
    }
}
