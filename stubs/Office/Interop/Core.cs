// Stand-in for Microsoft.Office.Core (office.dll): command bars, buttons, popups and the shared
// enums, and for stdole.IPictureDisp. Controls are kept in memory; Execute raises a button's Click
// the way Office does when the user clicks it.
using System;
using System.Collections;
using System.Collections.Generic;

namespace stdole
{
    public interface IPictureDisp { }
}

namespace Microsoft.Office.Core
{
    public enum MsoControlType { msoControlCustom = 0, msoControlButton = 1, msoControlPopup = 10 }
    public enum MsoButtonStyle { msoButtonAutomatic = 0, msoButtonIcon = 1, msoButtonCaption = 2, msoButtonIconAndCaption = 3 }
    public enum MsoTriState { msoTrue = -1, msoFalse = 0, msoCTrue = 1, msoTriStateToggle = -3, msoTriStateMixed = -2 }
    public enum RibbonControlSize { RibbonControlSizeRegular = 0, RibbonControlSizeLarge = 1 }

    public class CommandBarControl
    {
        public CommandBar Parent { get; internal set; }
        public int Id { get; internal set; } = 1;
        public string Caption { get; set; } = "";
        public string Tag { get; set; } = "";
        public string TooltipText { get; set; } = "";
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public bool BeginGroup { get; set; }
        public bool Temporary { get; internal set; }
        public string OnAction { get; set; } = "";
        public void Delete(object Temporary = null) { Parent?.Controls.Remove(this); }
        /// <summary>
        /// Empty here, whereas in Office Execute runs the control's built-in command or its
        /// OnAction macro.
        /// </summary>
        public virtual void Execute() { }
    }

    public delegate void _CommandBarButtonEvents_ClickEventHandler(CommandBarButton Ctrl, ref bool CancelDefault);

    public class CommandBarButton : CommandBarControl
    {
        public MsoButtonStyle Style { get; set; }
        public int FaceId { get; set; }
        public stdole.IPictureDisp Picture { get; set; }
        public stdole.IPictureDisp Mask { get; set; }
        public event _CommandBarButtonEvents_ClickEventHandler Click;
        // Runs the button's action as a user's click does: the Click handlers, when enabled.
        public override void Execute()
        {
            if (!Enabled) return;
            bool cancel = false;
            // CancelDefault is not read afterwards and OnAction is not run, though Office runs the
            // OnAction macro on a click too.
            Click?.Invoke(this, ref cancel);
        }
    }

    public class CommandBarPopup : CommandBarControl
    {
        public CommandBarPopup() { CommandBar = new CommandBar { Name = "" }; }
        public CommandBar CommandBar { get; }
        public CommandBarControls Controls => CommandBar.Controls;
    }

    public class CommandBarControls : IEnumerable
    {
        readonly CommandBar owner;
        readonly List<CommandBarControl> items = new List<CommandBarControl>();
        internal CommandBarControls(CommandBar owner) { this.owner = owner; }
        public int Count => items.Count;
        [System.Runtime.CompilerServices.IndexerName("_Default")]
        public CommandBarControl this[object Index] => Item(Index);
        public CommandBarControl Item(object Index)
        {
            // An unknown caption gives null here, where Office raises an error.
            if (Index is string s) return items.Find(c => c.Caption == s);
            return items[Convert.ToInt32(Index) - 1];
        }
        public CommandBarControl Add(object Type = null, object Id = null, object Parameter = null, object Before = null, object Temporary = null)
        {
            var kind = Type == null || Type == System.Type.Missing ? MsoControlType.msoControlButton : (MsoControlType)Convert.ToInt32(Type);
            // Any type other than popup becomes a button here, while Office makes the requested
            // kind, such as an edit or combo box.
            CommandBarControl c = kind == MsoControlType.msoControlPopup ? new CommandBarPopup() : (CommandBarControl)new CommandBarButton();
            c.Parent = owner;
            if (Id != null && Id != System.Type.Missing) c.Id = Convert.ToInt32(Id);
            c.Temporary = Temporary != null && Temporary != System.Type.Missing && Convert.ToBoolean(Temporary);
            int at = Before == null || Before == System.Type.Missing ? items.Count : Math.Max(0, Math.Min(items.Count, Convert.ToInt32(Before) - 1));
            items.Insert(at, c);
            return c;
        }
        internal void Remove(CommandBarControl c) { items.Remove(c); }
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    public class CommandBar
    {
        public CommandBar() { Controls = new CommandBarControls(this); }
        public string Name { get; set; } = "";
        public bool Visible { get; set; } = true;
        public CommandBarControls Controls { get; }
        public CommandBarControl FindControl(object Type = null, object Id = null, object Tag = null, object Visible = null, object Recursive = null)
        {
            foreach (CommandBarControl c in Controls)
            {
                if (Matches(c, Type, Id, Tag)) return c;
                if (c is CommandBarPopup p)
                {
                    var found = p.CommandBar.FindControl(Type, Id, Tag, Visible, Recursive);
                    if (found != null) return found;
                }
            }
            return null;
        }
        static bool Given(object o) => o != null && o != System.Type.Missing;
        static bool Matches(CommandBarControl c, object type, object id, object tag)
        {
            // Only popup versus non-popup is compared, unlike Office, which matches the exact
            // control type.
            if (Given(type) && (Convert.ToInt32(type) == (int)MsoControlType.msoControlPopup) != (c is CommandBarPopup)) return false;
            if (Given(id) && Convert.ToInt32(id) != c.Id) return false;
            if (Given(tag) && !string.Equals(Convert.ToString(tag), c.Tag)) return false;
            return Given(type) || Given(id) || Given(tag);
        }
    }

    public class CommandBars : IEnumerable
    {
        readonly List<CommandBar> bars = new List<CommandBar>();
        // A host's bars: the menu bar first, then the named toolbars.
        public CommandBars(params string[] names)
        {
            foreach (var n in names) bars.Add(new CommandBar { Name = n });
        }
        public int Count => bars.Count;
        [System.Runtime.CompilerServices.IndexerName("_Default")]
        public CommandBar this[object Index] => Item(Index);
        public CommandBar Item(object Index) => Index is string s ? bars.Find(b => b.Name == s) : bars[Convert.ToInt32(Index) - 1];
        public CommandBar ActiveMenuBar => bars.Count > 0 ? bars[0] : null;
        public CommandBarControl FindControl(object Type = null, object Id = null, object Tag = null, object Visible = null)
        {
            foreach (var b in bars) { var c = b.FindControl(Type, Id, Tag, Visible, true); if (c != null) return c; }
            return null;
        }
        public IEnumerator GetEnumerator() => bars.GetEnumerator();
    }
}
