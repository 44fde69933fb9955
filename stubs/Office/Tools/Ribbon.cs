// Stand-in for Microsoft.Office.Tools.Ribbon (VSTO 3.0 ribbon designer classes): ribbons, tabs,
// groups and buttons held as objects. The host loads a ribbon (OnLoad: it joins the add-in's
// ribbon collection and raises Load) and clicks a button (PerformClick raises Click when the
// button is enabled, as Office does).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using Microsoft.Office.Core;

namespace Microsoft.Office.Tools.Ribbon
{
    public enum RibbonControlIdType { Custom = 0, Office = 1 }

    public class RibbonControlId
    {
        public RibbonControlIdType ControlIdType { get; set; }
        public string OfficeId { get; set; } = "";
    }

    public class RibbonPosition
    {
        public string Relation { get; private set; } = "Default";
        public string OfficeId { get; private set; } = "";
        public static RibbonPosition Default => new RibbonPosition();
        public static RibbonPosition BeforeOfficeId(string officeId) => new RibbonPosition { Relation = "Before", OfficeId = officeId };
        public static RibbonPosition AfterOfficeId(string officeId) => new RibbonPosition { Relation = "After", OfficeId = officeId };
    }

    public class RibbonControlEventArgs : EventArgs
    {
        public RibbonControlEventArgs(RibbonControl control) { Control = control; }
        public RibbonControl Control { get; }
    }
    public class RibbonUIEventArgs : EventArgs { }
    public delegate void RibbonControlEventHandler(object sender, RibbonControlEventArgs e);
    public delegate void RibbonUIEventHandler(object sender, RibbonUIEventArgs e);

    public abstract class RibbonComponent : Component
    {
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public void SuspendLayout() { }
        public void ResumeLayout(bool performLayout = true) { }
        public void PerformLayout() { }
    }

    public abstract class RibbonControl : RibbonComponent
    {
        public string Label { get; set; } = "";
        public bool Enabled { get; set; } = true;
        public bool Visible { get; set; } = true;
    }

    public class RibbonButton : RibbonControl
    {
        public RibbonControlSize ControlSize { get; set; }
        public Image Image { get; set; }
        public bool ShowImage { get; set; }
        public string SuperTip { get; set; } = "";
        public string ScreenTip { get; set; } = "";
        public event RibbonControlEventHandler Click;
        public void PerformClick()
        {
            if (Enabled && Visible) Click?.Invoke(this, new RibbonControlEventArgs(this));
        }
    }

    public class RibbonGroup : RibbonControl
    {
        public List<RibbonControl> Items { get; } = new List<RibbonControl>();
        public RibbonPosition Position { get; set; } = RibbonPosition.Default;
    }

    public class RibbonTab : RibbonComponent
    {
        public string Label { get; set; } = "";
        public RibbonControlId ControlId { get; } = new RibbonControlId();
        public List<RibbonGroup> Groups { get; } = new List<RibbonGroup>();
    }

    public class OfficeRibbon : Component
    {
        static readonly List<OfficeRibbon> loaded = new List<OfficeRibbon>();
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public string RibbonType { get; set; } = "";
        public List<RibbonTab> Tabs { get; } = new List<RibbonTab>();
        public event RibbonUIEventHandler Load;
        public void SuspendLayout() { }
        public void ResumeLayout(bool performLayout = true) { }
        public void PerformLayout() { }
        // Office shows the ribbon: it becomes the add-in's ribbon of its kind, then Load runs.
        public void OnLoad()
        {
            lock (loaded) { loaded.RemoveAll(r => r.GetType() == GetType()); loaded.Add(this); }
            Load?.Invoke(this, new RibbonUIEventArgs());
        }
        internal static T Find<T>() where T : OfficeRibbon { lock (loaded) return loaded.OfType<T>().LastOrDefault(); }
        // Every button of the ribbon, tab by tab and group by group.
        public IEnumerable<RibbonButton> Buttons => Tabs.SelectMany(t => t.Groups).SelectMany(g => g.Items).OfType<RibbonButton>();
    }

    public class RibbonReadOnlyCollection
    {
        protected T GetRibbon<T>() where T : OfficeRibbon => OfficeRibbon.Find<T>();
        // The ribbons of one Outlook window: here every window shows the loaded ribbons.
        protected T GetRibbonContextCollection<T>(object context) where T : RibbonReadOnlyCollection, new() => new T();
    }
}
