// Stand-in for DevExpress WinForms (DevExpress.XtraTabbedMdi), written from the suite's callers.
// Plain over MDI: each MDI child of MdiParent is a page; SelectedPage is the active child.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.XtraTabbedMdi
{
    public class XtraMdiTabPage
    {
        internal XtraMdiTabPage(Form child) { MdiChild = child; }
        public Form MdiChild { get; private set; }
        public string Text { get { return MdiChild.Text; } set { MdiChild.Text = value; } }
    }

    public class XtraTabbedMdiManager : Component
    {
        Form parent;
        public XtraTabbedMdiManager() { }
        public XtraTabbedMdiManager(IContainer container) { container?.Add(this); }
        public Form MdiParent
        {
            get { return parent; }
            set
            {
                if (parent != null) parent.MdiChildActivate -= OnActivate;
                parent = value;
                if (parent != null) parent.MdiChildActivate += OnActivate;
            }
        }
        public List<XtraMdiTabPage> Pages
        {
            // Each read builds new page objects, so pages from two reads are never the same
            // object. DevExpress keeps one page object per MDI child.
            get { var l = new List<XtraMdiTabPage>(); if (parent != null) foreach (var f in parent.MdiChildren) l.Add(new XtraMdiTabPage(f)); return l; }
        }
        public XtraMdiTabPage SelectedPage
        {
            get { return parent?.ActiveMdiChild != null ? new XtraMdiTabPage(parent.ActiveMdiChild) : null; }
            set { value?.MdiChild.Activate(); }
        }
        public event EventHandler SelectedPageChanged;
        void OnActivate(object sender, EventArgs e) { SelectedPageChanged?.Invoke(this, EventArgs.Empty); }
    }
}
