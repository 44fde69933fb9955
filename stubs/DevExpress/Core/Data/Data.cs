// Stand-in for DevExpress WinForms (DevExpress.Data), written from the suite's callers.
using System;
using System.ComponentModel;

namespace DevExpress.Data
{
    /// <summary>Row selection change of a view: what happened to which row (Refresh: many rows).</summary>
    public class SelectionChangedEventArgs : EventArgs
    {
        public SelectionChangedEventArgs() : this(CollectionChangeAction.Refresh, int.MinValue) { }
        public SelectionChangedEventArgs(CollectionChangeAction action, int controllerRow) { Action = action; ControllerRow = controllerRow; }
        public CollectionChangeAction Action { get; private set; }
        public int ControllerRow { get; private set; }
    }
    public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);
}
