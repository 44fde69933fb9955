// Stand-in for the MCDB CD/DVD burner ActiveX control (coclass MCDBControlClass,
// CLSID {920109CD-79C7-44D6-AAF1-524615CB3EE2}, interface IMCDBControl), which is not to be had here.
// The burner is a device: this stand-in finds no drives, so nothing is ever written, erased or ejected.
// It keeps the compilation (files and folders put on the disc layout) so sizes and counts add up.
using System;
using System.Collections.Generic;
using System.IO;

namespace MCDBXLib
{
    public class MCDBControlStandIn : IMCDBControl
    {
        private const int BlockSize = 2048;
        private const string NoDevice = "No CD/DVD recorder found.";

        private sealed class Entry
        {
            public string Destination, Source, Name;
            public bool IsDir;
            public long Size;
        }

        private readonly List<Entry> entries = new List<Entry>();
        private int errorNumber;
        private string errorString = "";
        private bool sorting = true;

        private bool Fail()
        {
            errorNumber = 1;
            errorString = NoDevice;
            return false;
        }

        private int Add(string destinationPath, string source, string name, bool isDir, long size)
        {
            entries.Add(new Entry { Destination = destinationPath, Source = source, Name = name, IsDir = isDir, Size = size });
            return entries.Count - 1;
        }

        private Entry At(int fileId)
        {
            if (fileId < 0 || fileId >= entries.Count) throw new ArgumentOutOfRangeException("FileId");
            return entries[fileId];
        }

        // Building the disc layout.
        public void ClearAll() { entries.Clear(); }

        public int InsertFile(string DestinationPath, string FileName)
        {
            return InsertFileWithName(DestinationPath, FileName, Path.GetFileName(FileName), "");
        }

        public int InsertFileWithName(string DestinationPath, string FileName, string LongNameOnDisc, string ShortNameOnDisc)
        {
            FileInfo file = new FileInfo(FileName);
            if (!file.Exists) { errorNumber = 2; errorString = "File not found: " + FileName; return -1; }
            return Add(DestinationPath, FileName, LongNameOnDisc, false, file.Length);
        }

        public int CreateDir(string DestinationPath, string DirName)
        {
            return Add(DestinationPath, "", DirName, true, 0);
        }

        public int InsertDir(string DestinationPath, string DirName, string FilesSpecs, bool Recursive, bool SavePath)
        {
            if (!Directory.Exists(DirName)) { errorNumber = 2; errorString = "Folder not found: " + DirName; return -1; }
            int first = entries.Count;
            string dest = SavePath ? DestinationPath.TrimEnd('\\') + "\\" + Path.GetFileName(DirName.TrimEnd('\\', '/')) : DestinationPath;
            foreach (string spec in (string.IsNullOrEmpty(FilesSpecs) ? "*.*" : FilesSpecs).Split(';'))
                foreach (string f in Directory.GetFiles(DirName, spec.Trim()))
                    Add(dest, f, Path.GetFileName(f), false, new FileInfo(f).Length);
            if (Recursive)
                foreach (string d in Directory.GetDirectories(DirName))
                {
                    string name = Path.GetFileName(d);
                    Add(dest, "", name, true, 0);
                    InsertDir(dest.TrimEnd('\\') + "\\" + name, d, FilesSpecs, true, false);
                }
            return first;
        }

        public int FilesCount() { return entries.FindAll(e => !e.IsDir).Count; }
        public int DirsCount() { return entries.FindAll(e => e.IsDir).Count; }
        public string SourcePath(int FileId) { return At(FileId).Source; }
        public string FileName(int FileId) { return At(FileId).Name; }
        public string DirName(int FileId) { return At(FileId).IsDir ? At(FileId).Name : ""; }
        public bool IsDirectory(int FileId) { return At(FileId).IsDir; }
        public string DestinationPath(int FileId) { return At(FileId).Destination; }
        public int FileSize(int FileId) { return (int)Math.Min(int.MaxValue, At(FileId).Size); }
        public double FileSizeInDouble(int FileId) { return At(FileId).Size; }
        public void EnableSorting() { sorting = true; }
        public void DisableSorting() { sorting = false; }

        /// <summary>Size of the disc image in blocks of 2048 bytes (each file rounded up to whole blocks).</summary>
        public int ImageSize()
        {
            long blocks = 0;
            foreach (Entry e in entries) blocks += e.IsDir ? 1 : (e.Size + BlockSize - 1) / BlockSize;
            return (int)Math.Min(int.MaxValue, blocks);
        }

        // The device: none is found.
        public short DeviceCount() { return 0; }
        public string DeviceName(short DeviceId) { Fail(); return ""; }
        public bool DeviceCan(short Id) { return false; }
        public bool SelectDevice(short DeviceId) { return Fail(); }
        public bool SelectDeviceByLetter(string DriveLetter) { return Fail(); }
        public bool InitializeASPI(bool DontUseInternalASPI, string wnASPIDLLPath, int Reserved1, string Reserved2) { return Fail(); }
        public bool DeviceIsBurner() { return false; }
        public short DiscIs() { return 0; }
        public bool TestUnitReady() { return Fail(); }
        public bool LockMedium() { return Fail(); }
        public bool UnlockMedium() { return Fail(); }
        public bool LoadMedium() { return Fail(); }
        public bool EjectMedium() { return Fail(); }
        public bool Erasable() { return false; }
        public bool Writable() { return false; }
        public short SessionsOnDisc() { return 0; }
        public int FreeBlocksOnDisc() { return 0; }
        public int TotalBlocksOnDisc() { return 0; }
        public string ReadVolumeLabelOfDisc(short SessionNo) { Fail(); return ""; }
        public int DeviceMaxReadSpeed() { return 0; }
        public int DeviceMaxWriteSpeed() { return 0; }
        public int MaxWriteSpeed() { return 0; }
        public int DeviceOperationSpeed() { return 0; }
        public void SetDeviceSpeed(int ReadSpeed, int WriteSpeed) { }
        public int WriteSpeed() { return 0; }
        public int ReadSpeed() { return 0; }
        public int DeviceBufferSize() { return 0; }
        public int DeviceBufferPosition() { return 0; }
        public int CachePosition() { return 0; }

        // Operations need a device: each fails at once and leaves the control idle (state 0).
        public int Prepare() { Fail(); return 0; }
        public bool Burn() { return Fail(); }
        public bool BuildISOImage(string ISOFileName) { return Fail(); }
        public bool BurnISOImage(string ISOFileName) { return Fail(); }
        public bool BootImage(string ImageFile) { return Fail(); }
        public bool EraseDisc(bool QuickErase) { return Fail(); }
        public bool VerifyDisc(bool StopOnMismatch, bool FireEventOnAllFiles) { return Fail(); }
        public bool ImportSession(short SessionNo, string DestinationDir) { return Fail(); }
        public bool GenerateSmartReferences() { return Fail(); }
        public int CreateSmartReference(string ReferenceToFile, string DestinationDir, string LongFileName, string ShortFileName) { Fail(); return -1; }
        public void AbortOperation() { }
        public short State() { return 0; }
        public int BlocksWritten() { return 0; }
        public int VerifyDataSize() { return 0; }
        public int VerifyProgress() { return 0; }
        public int SmartReferencesProgress() { return 0; }
        public int SmartReferencesSize() { return 0; }
        public int ErrorNumber() { return errorNumber; }
        public string ErrorString() { return errorString; }
    }
}
