// Stand-in for the Windows Shell32 COM library (Shell.Application: ShellClass, Folder, FolderItem),
// members as 003_OpenDialog calls them. A file-system path lists that directory; the shell's
// special folders (network neighbourhood) have no counterpart here and list as empty.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;

namespace Shell32
{
    public enum ShellSpecialFolderConstants
    {
        ssfDESKTOP = 0,
        ssfDRIVES = 17,
        ssfNETWORK = 18,
    }

    public class ShellClass
    {
        /// <summary>The folder for a path or a special-folder constant; null when the path is not there.</summary>
        public Folder NameSpace(object vDir)
        {
            if (vDir is string path)
                return Directory.Exists(path) ? new Folder(path) : null;
            return new Folder(null);
        }
    }

    public class Folder
    {
        private readonly string _path;
        internal Folder(string path) { _path = path; }

        public FolderItems Items()
        {
            var list = new List<FolderItem>();
            if (_path != null)
            {
                foreach (var d in Directory.GetDirectories(_path)) list.Add(new FolderItem(new DirectoryInfo(d)));
                foreach (var f in Directory.GetFiles(_path)) list.Add(new FolderItem(new FileInfo(f)));
            }
            return new FolderItems(list);
        }
    }

    public class FolderItems : IEnumerable
    {
        private readonly List<FolderItem> _items;
        internal FolderItems(List<FolderItem> items) { _items = items; }
        public int Count => _items.Count;
        public IEnumerator GetEnumerator() => _items.GetEnumerator();
    }

    public class FolderItem
    {
        private readonly FileSystemInfo _info;
        internal FolderItem(FileSystemInfo info) { _info = info; }

        public string Name => _info.Name;
        public string Path => _info.FullName;
        public bool IsFolder => _info is DirectoryInfo;
        public DateTime ModifyDate => _info.LastWriteTime;
        public int Size => _info is FileInfo f ? (int)Math.Min(f.Length, int.MaxValue) : 0;
        public string Type => IsFolder ? "File Folder"
            : (_info.Extension.Length > 1 ? _info.Extension.Substring(1).ToUpperInvariant() + " File" : "File");
    }
}
