// Stand-in for DVProfShellContext.ShellContextClass (COM), the Explorer context menu that 002's
// local-computer tree and grid show for files and folders. There is no Windows shell here: the
// menu is a WinForms ContextMenuStrip with the commands the caller reads back afterwards (open in
// new tab, cut, copy, paste, delete, rename, burn to CD/DVD), shown at the given point (in twips)
// of the given window, and ShellContextMenu returns once the menu has closed.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DVProfShellContext
{
    public class ShellContextClass
    {
        public bool NewTabClick { get; private set; }
        public bool CutClick { get; private set; }
        public bool CopyClick { get; private set; }
        public bool PasteClick { get; private set; }
        public bool DeleteClick { get; private set; }
        public bool RenameClick { get; private set; }
        public bool BurnCDClick { get; private set; }

        public void ShellContextMenu(object files, float x, float y, long hwnd, bool blnIsDBNull, bool blnRootNode, bool blnNewTab, string licenseKey)
        {
            NewTabClick = CutClick = CopyClick = PasteClick = DeleteClick = RenameClick = BurnCDClick = false;
            Control owner = Control.FromHandle(new IntPtr(hwnd));
            var menu = new ContextMenuStrip();
            bool hasFiles = files is Array && ((Array)files).Length > 0 && !blnIsDBNull;
            if (blnNewTab) menu.Items.Add("Open in New Tab", null, (s, e) => NewTabClick = true);
            menu.Items.Add("Cut", null, (s, e) => CutClick = true).Enabled = hasFiles && !blnRootNode;
            menu.Items.Add("Copy", null, (s, e) => CopyClick = true).Enabled = hasFiles;
            menu.Items.Add("Paste", null, (s, e) => PasteClick = true).Enabled = Clipboard.ContainsFileDropList();
            menu.Items.Add(new ToolStripSeparator());
            menu.Items.Add("Delete", null, (s, e) => DeleteClick = true).Enabled = hasFiles && !blnRootNode;
            menu.Items.Add("Rename", null, (s, e) => RenameClick = true).Enabled = hasFiles && !blnRootNode;
            menu.Items.Add("Burn to CD/DVD", null, (s, e) => BurnCDClick = true).Enabled = hasFiles;
            bool closed = false;
            menu.Closed += (s, e) => closed = true;
            var pt = new Point((int)(x / 15f), (int)(y / 15f));
            if (owner != null) menu.Show(owner, pt); else menu.Show(pt);
            while (!closed && menu.Visible) { Application.DoEvents(); System.Threading.Thread.Sleep(10); }
            Application.DoEvents();
            menu.Dispose();
        }
    }
}
