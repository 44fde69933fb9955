// Stand-in for DevelopDotNet.Compression.ZipArchive (the third-party zip library the backup code
// uses): only the members its callers use, handing the work on to System.IO.Compression.
using System.IO;
using Zip = System.IO.Compression;

namespace DevelopDotNet.Compression
{
    public class ZipArchive
    {
        private readonly FileStream stream;
        private readonly Zip.ZipArchive archive;

        /// <summary>Opens (FileMode.Open) or creates (Create, CreateNew ...) the zip file.</summary>
        public ZipArchive(string fileName, FileMode mode)
            : this(fileName, mode, mode == FileMode.Open ? FileAccess.Read : FileAccess.ReadWrite)
        {
        }

        public ZipArchive(string fileName, FileMode mode, FileAccess access)
        {
            stream = new FileStream(fileName, mode, access);
            Zip.ZipArchiveMode zipMode;
            if (access == FileAccess.Read)
                zipMode = Zip.ZipArchiveMode.Read;
            else if (stream.Length == 0)
                zipMode = Zip.ZipArchiveMode.Create;
            else
                zipMode = Zip.ZipArchiveMode.Update;
            archive = new Zip.ZipArchive(stream, zipMode);
        }

        /// <summary>
        /// Adds a file under its own name, or a folder under its name with the files in it
        /// (and, when recursive, the files of its subfolders).
        /// </summary>
        public void Add(string path, bool recursive = true)
        {
            if (Directory.Exists(path))
                AddFolder(path, new DirectoryInfo(path).Name, recursive);
            else
                AddFile(path, Path.GetFileName(path));
        }

        private void AddFolder(string folder, string entryFolder, bool recursive)
        {
            foreach (string file in Directory.GetFiles(folder))
                AddFile(file, entryFolder + "/" + Path.GetFileName(file));
            if (recursive)
                foreach (string sub in Directory.GetDirectories(folder))
                    AddFolder(sub, entryFolder + "/" + new DirectoryInfo(sub).Name, true);
        }

        private void AddFile(string file, string entryName)
        {
            Zip.ZipArchiveEntry entry = archive.CreateEntry(entryName, Zip.CompressionLevel.Optimal);
            entry.LastWriteTime = File.GetLastWriteTime(file);
            using (Stream source = new FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            using (Stream target = entry.Open())
                source.CopyTo(target);
        }

        /// <summary>Writes every entry below the folder, replacing files that are there.</summary>
        public void ExtractTo(string folder)
        {
            foreach (Zip.ZipArchiveEntry entry in archive.Entries)
            {
                string target = Path.Combine(folder, entry.FullName.Replace('/', Path.DirectorySeparatorChar));
                if (entry.FullName.EndsWith("/"))
                {
                    Directory.CreateDirectory(target);
                    continue;
                }
                Directory.CreateDirectory(Path.GetDirectoryName(target));
                if (File.Exists(target))
                    File.SetAttributes(target, FileAttributes.Normal);
                using (Stream source = entry.Open())
                using (Stream output = new FileStream(target, FileMode.Create, FileAccess.Write))
                    source.CopyTo(output);
                File.SetLastWriteTime(target, entry.LastWriteTime.DateTime);
            }
        }

        public void Close()
        {
            archive.Dispose();
            stream.Close();
        }
    }
}
