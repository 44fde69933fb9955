// Shared part of the Word, Excel and PowerPoint stand-ins: an open file held in memory. Open reads
// the file, SaveAs/Save write its bytes to disk, so the add-ins hand real files to the client.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;

namespace OfficeStandIn
{
    public abstract class HostFile
    {
        string fullName;
        protected HostFile(string fullName, string untitledName)
        {
            this.fullName = fullName;
            Name = fullName == null ? untitledName : System.IO.Path.GetFileName(fullName);
            if (fullName != null && File.Exists(fullName)) Content = File.ReadAllBytes(fullName);
        }
        public byte[] Content { get; set; } = new byte[0];
        public bool Saved { get; set; } = true;
        public bool ReadOnly { get; set; }
        public string Name { get; protected set; }
        public string Path => fullName == null ? "" : fullName.Substring(0, Math.Max(0, fullName.LastIndexOfAny(Separators)));
        public string FullName => fullName ?? Name;
        static readonly char[] Separators = { '\\', '/' };
        // Office keeps the name a file was saved under (a relative name is taken from the current folder):
        // FullName, Name and Path read back as given, with either separator, as the add-ins key their files by it.
        protected void WriteTo(string file)
        {
            File.WriteAllBytes(file, Content);
            fullName = System.IO.Path.IsPathRooted(file) ? file : System.IO.Path.GetFullPath(file);
            Name = fullName.Substring(fullName.LastIndexOfAny(Separators) + 1);
            Saved = true;
        }
        public void Save()
        {
            if (fullName == null) throw new InvalidOperationException("The file has never been saved: use SaveAs.");
            WriteTo(fullName);
        }
        // On Close, a changed file (Saved False): save True saves, False drops the changes; null asks
        // the user when alerts are on. False when the user cancels the close.
        protected bool SettleChanges(bool? save, bool alerts, string question, string title)
        {
            if (Saved) return true;
            var answer = save.HasValue ? (save.Value ? System.Windows.Forms.DialogResult.Yes : System.Windows.Forms.DialogResult.No)
                : !alerts ? System.Windows.Forms.DialogResult.No
                : System.Windows.Forms.MessageBox.Show(question, title, System.Windows.Forms.MessageBoxButtons.YesNoCancel);
            if (answer == System.Windows.Forms.DialogResult.Yes) Save();
            return answer != System.Windows.Forms.DialogResult.Cancel;
        }
    }

    public class HostFiles<T> : IEnumerable where T : HostFile
    {
        internal readonly List<T> Items = new List<T>();
        internal T Active;
        public int Count => Items.Count;
        [System.Runtime.CompilerServices.IndexerName("_Default")]
        public T this[object Index] => Item(Index);
        public T Item(object Index) => Index is string s ? Items.Find(f => f.Name == s || f.FullName == s) : Items[Convert.ToInt32(Index) - 1];
        public IEnumerator GetEnumerator() => Items.GetEnumerator();
        internal int untitled;
        internal void Drop(T f)
        {
            Items.Remove(f);
            if (Active == f) Active = Items.Count > 0 ? Items[Items.Count - 1] : null;
        }
    }

    static class Opt
    {
        public static bool Given(object o) => o != null && o != Type.Missing;
        public static bool True(object o) => Given(o) && Convert.ToInt32(o) != 0;
    }
}
