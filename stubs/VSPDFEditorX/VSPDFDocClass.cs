// Stand-in for the VSPDFEditorX PDF document COM class (coclass VSPDFDocClass,
// CLSID {2214C4A5-F9F4-4280-86A8-970EFF9F7E75}, interface IVSPDFDoc), which is not to be had here.
// Page work (load, page count, insert, delete, move, rotate, page size, encryption, save) hands on to
// PDFsharp 6.2.4, reading the pages' text to PdfPig 0.1.16. The low-level object model (dictionaries,
// outlines, xref objects) is not in the stand-in: nothing in the program calls it.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;
using PdfSharp.Pdf.Security;

namespace VSPDFEditorX
{
    [Guid("2214C4A5-F9F4-4280-86A8-970EFF9F7E75"), ClassInterface(ClassInterfaceType.None), ComVisible(true)]
    public class VSPDFDocClass : IVSPDFDoc, VSPDFDoc
    {
        private PdfDocument document = new PdfDocument();
        private string password = "";
        private string owner = "";
        private int locks;
        private int closedPageCount = -1;   // pages of an encrypted file loaded without its password
        private string user;                // the user password the document is saved with (null: not encrypted)

        /// <summary>The PDFsharp document behind this one (the editor stand-in works on it too).</summary>
        internal PdfDocument Document { get { return document; } }
        internal string FileName { get; private set; }
        internal bool Modified { get; set; }

        private static Exception NotInStandIn(string member)
        {
            return new NotSupportedException(member + " is not in the VSPDFEditorX stand-in.");
        }

        /// <summary>Opens a PDF for changing; a wrong or missing password of an encrypted file throws.</summary>
        internal static PdfDocument Open(string filename, string password, PdfDocumentOpenMode mode)
        {
            return string.IsNullOrEmpty(password) ? PdfReader.Open(filename, mode) : PdfReader.Open(filename, password, mode);
        }

        /// <summary>The document as it stands now, re-read for importing its pages into another document.</summary>
        internal PdfDocument ForImport()
        {
            using (MemoryStream ms = new MemoryStream(Snapshot()))
                return string.IsNullOrEmpty(password) ? PdfReader.Open(ms, PdfDocumentOpenMode.Import) : PdfReader.Open(ms, password, PdfDocumentOpenMode.Import);
        }

        /// <summary>The document written out as PDF. PDFsharp lets a document be written once only, so the
        /// work goes on on a copy read back from what was written.</summary>
        private byte[] Snapshot()
        {
            byte[] bytes;
            using (MemoryStream ms = new MemoryStream())
            {
                document.Save(ms, false);
                bytes = ms.ToArray();
            }
            MemoryStream again = new MemoryStream(bytes);
            document = string.IsNullOrEmpty(password) ? PdfReader.Open(again, PdfDocumentOpenMode.Modify) : PdfReader.Open(again, password, PdfDocumentOpenMode.Modify);
            Protect();
            return bytes;
        }

        /// <summary>The text of each page, its words parted by spaces (PdfPig reads them from the document as it stands now).</summary>
        internal List<string> PageTexts()
        {
            List<string> texts = new List<string>();
            using (UglyToad.PdfPig.PdfDocument pig = UglyToad.PdfPig.PdfDocument.Open(Snapshot(), new UglyToad.PdfPig.ParsingOptions { Password = password }))
                foreach (UglyToad.PdfPig.Content.Page page in pig.GetPages())
                    texts.Add(string.Join(" ", System.Linq.Enumerable.Select(page.GetWords(), w => w.Text)));
            return texts;
        }

        internal void SaveTo(string filename)
        {
            File.WriteAllBytes(filename, Snapshot());
            FileName = filename;
            Modified = false;
        }

        internal void Load(string filename, string password)
        {
            try
            {
                document = Open(filename, password, PdfDocumentOpenMode.Modify);
            }
            catch (PdfReaderException) when (!string.IsNullOrEmpty(password))
            {
                // Opened with the user password only: PDFsharp changes such a file only with the owner
                // password, so its pages and document information go into a new document, which is changed.
                PdfDocument source = Open(filename, password, PdfDocumentOpenMode.Import);
                document = new PdfDocument();
                foreach (PdfPage page in source.Pages) document.AddPage(page);
                foreach (string key in source.Info.Elements.Keys)
                    if (source.Info.Elements[key] is PdfString) document.Info.Elements[key] = source.Info.Elements[key];
            }
            this.password = password ?? "";
            FileName = filename;
            Modified = false;
            closedPageCount = -1;
            // PDFsharp writes an opened file without its encryption: a file that needs its password to
            // open is saved with the password it was opened with (as user and owner password).
            user = null;
            if (this.password.Length > 0 && !Opens(""))
            {
                user = owner = this.password;
                Protect();
            }
        }

        /// <summary>Gives the document the passwords it is to be saved with (PDFsharp forgets them when a
        /// file is read, also the copies Snapshot reads back).</summary>
        private void Protect()
        {
            if (user == null) return;
            document.SecuritySettings.UserPassword = user;
            document.SecuritySettings.OwnerPassword = owner;
        }

        internal void Reset()
        {
            document = new PdfDocument();
            password = "";
            user = null;
            FileName = "";
            Modified = false;
            closedPageCount = -1;
        }

        /// <summary>Page numbers are 1-based; a number outside the document throws.</summary>
        internal PdfPage Page(int pageNumber)
        {
            if (pageNumber < 1 || pageNumber > document.PageCount) throw new ArgumentOutOfRangeException("pageNumber", pageNumber, "No such page.");
            return document.Pages[pageNumber - 1];
        }

        private void Change()
        {
            if (locks > 0) throw new InvalidOperationException("Changes to the document are locked.");
            Modified = true;
        }

        /// <summary>Page numbers of a range such as "1-3,5", "4-" (to the last page) or "" (all pages),
        /// in the order given; numbers outside 1..pageCount are left out.</summary>
        internal static List<int> ParseRange(string range, int pageCount)
        {
            List<int> pages = new List<int>();
            if (string.IsNullOrWhiteSpace(range)) range = "1-" + pageCount;
            foreach (string part in range.Split(new[] { ',', ';' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string p = part.Trim();
                int from, to;
                int dash = p.IndexOf('-');
                if (dash < 0)
                {
                    from = to = int.Parse(p);
                }
                else
                {
                    string a = p.Substring(0, dash).Trim(), b = p.Substring(dash + 1).Trim();
                    from = a.Length == 0 ? 1 : int.Parse(a);
                    to = b.Length == 0 ? pageCount : int.Parse(b);
                }
                for (int i = Math.Max(1, from); i <= Math.Min(pageCount, to); i++) pages.Add(i);
            }
            return pages;
        }

        /// <summary>Puts the pages of another PDF (opened for import) before page index (0-based).</summary>
        internal void InsertFrom(PdfDocument source, List<int> pages, int index)
        {
            Change();
            foreach (int p in pages)
                document.Pages.Insert(index++, source.Pages[p - 1]);
        }

        // ---- IVSPDFDoc --------------------------------------------------------------------------------
        /// <summary>Opens a PDF. An encrypted file without its password is not opened, but its pages are
        /// counted: PDF encrypts only strings and streams, not the numbers of the page tree.</summary>
        public virtual void loadFromFile(string Filename, string Password)
        {
            try
            {
                Load(Filename, Password);
            }
            catch (PdfReaderException) when (string.IsNullOrEmpty(Password))
            {
                int count = PageTreeCount(Filename);
                if (count < 0) throw;
                Reset();
                FileName = Filename;
                closedPageCount = count;
            }
        }

        /// <summary>The /Count of the root of the page tree (the Pages dictionary without a /Parent) as the
        /// file writes it, or -1 when it is not found (e.g. kept in a compressed object stream).</summary>
        private static int PageTreeCount(string filename)
        {
            string text = System.Text.Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(filename));
            foreach (System.Text.RegularExpressions.Match obj in System.Text.RegularExpressions.Regex.Matches(text, @"\bobj\b(.*?)\bendobj\b", System.Text.RegularExpressions.RegexOptions.Singleline))
            {
                string body = obj.Groups[1].Value;
                if (!System.Text.RegularExpressions.Regex.IsMatch(body, @"/Type\s*/Pages\b") || body.Contains("/Parent")) continue;
                System.Text.RegularExpressions.Match count = System.Text.RegularExpressions.Regex.Match(body, @"/Count\s+(\d+)");
                if (count.Success) return int.Parse(count.Groups[1].Value);
            }
            return -1;
        }

        public virtual void SaveToFile(string Filename) { SaveTo(Filename); }
        public virtual void SaveToFileEx(string Filename, TxVSPDFSaveMode mode) { SaveTo(Filename); }
        public virtual int getPageCount() { return closedPageCount >= 0 ? closedPageCount : document.PageCount; }

        public virtual void getPageSize(int pageIndex, out double Width, out double Height)
        {
            PdfPage page = Page(pageIndex);
            Width = page.Width.Point;
            Height = page.Height.Point;
        }

        public virtual void rotatePage(int pageIndex, bool clockWise)
        {
            PdfPage page = Page(pageIndex);
            Change();
            page.Rotate = ((page.Rotate + (clockWise ? 90 : 270)) % 360);
        }

        public virtual void deletePage(int index) { deletePages(index, 1); }

        public virtual void deletePages(int index, int count)
        {
            Page(index);
            Change();
            for (int i = 0; i < count && index <= document.PageCount; i++)
                document.Pages.RemoveAt(index - 1);
        }

        /// <summary>Puts a blank page (of the size of its neighbour) before page index; past the end it is added last.</summary>
        public virtual void insertPage(int index)
        {
            Change();
            int at = Math.Max(0, Math.Min(index - 1, document.PageCount));
            PdfPage page = new PdfPage();
            if (document.PageCount > 0)
            {
                PdfPage near = document.Pages[Math.Min(at, document.PageCount - 1)];
                page.Width = near.Width;
                page.Height = near.Height;
            }
            document.Pages.Insert(at, page);
        }

        /// <summary>Moves page oldIndex so that it becomes page newIndex.</summary>
        public virtual void movePage(int oldIndex, int newIndex)
        {
            Page(oldIndex);
            Page(newIndex);
            Change();
            document.Pages.MovePage(oldIndex - 1, newIndex - 1);
        }

        public virtual void Clear() { Reset(); }
        public virtual void lockChanges() { locks++; }
        public virtual void unlockChanges() { if (locks > 0) locks--; }
        public virtual bool lockedChanges() { return locks > 0; }

        /// <summary>Sets the passwords the document is saved with (the saved file is encrypted).</summary>
        public virtual bool Encrypt(string Owner, string User, TxVSPFStandardEncryption Strength, int Permissions, TxVSPDFEncryptAlgorithm Algorithm)
        {
            Change();
            PdfSecuritySettings security = document.SecuritySettings;
            security.OwnerPassword = Owner;
            security.UserPassword = User;
            owner = Owner ?? "";
            user = User ?? "";
            password = string.IsNullOrEmpty(Owner) ? User : Owner;
            return true;
        }

        public virtual bool IsUserPassword(string Password) { return Opens(Password); }
        public virtual bool IsOwnerPassword(string Password) { return !string.IsNullOrEmpty(Password) && Password == owner; }

        private bool Opens(string pw)
        {
            if (string.IsNullOrEmpty(FileName) || !File.Exists(FileName)) return string.Equals(pw ?? "", password);
            try { Open(FileName, pw, PdfDocumentOpenMode.InformationOnly); return true; }
            catch (PdfReaderException) { return false; }
        }

        public virtual bool UnEncrypt()
        {
            Change();
            document.SecuritySettings.OwnerPassword = "";
            document.SecuritySettings.UserPassword = "";
            password = "";
            owner = "";
            user = null;
            return true;
        }

        public virtual bool UnEncryptEx(string Owner) { return (Owner ?? "") == owner && UnEncrypt(); }
        public virtual bool isEncrypted() { return document.SecurityHandler != null && !string.IsNullOrEmpty(password); }
        public virtual int getEncPermissions() { return isEncrypted() ? 0 : -1; }

        public virtual VSPDFCoreDictObj getRootDict() { throw NotInStandIn("getRootDict"); }
        public virtual VSPDFCoreDictObj getPagesDict() { throw NotInStandIn("getPagesDict"); }
        public virtual VSPDFCoreDictObj getInfoDict() { throw NotInStandIn("getInfoDict"); }
        public virtual VSPDFCoreDictObj newDictObj() { throw NotInStandIn("newDictObj"); }
        public virtual VSPDFCoreNumericObj newNumericObj(double Value) { throw NotInStandIn("newNumericObj"); }
        public virtual VSPDFCoreBooleanObj newBooleanObj(bool Value) { throw NotInStandIn("newBooleanObj"); }
        public virtual VSPDFCoreStreamObj newStreamObj(object Stream) { throw NotInStandIn("newStreamObj"); }
        public virtual VSPDFCoreArrayObj newArrayObj() { throw NotInStandIn("newArrayObj"); }
        public virtual VSPDFCoreNullObj newNullObj() { throw NotInStandIn("newNullObj"); }
        public virtual VSPDFCoreStringObj newStringObj(string Value) { throw NotInStandIn("newStringObj"); }
        public virtual VSPDFCoreNameObj newNameObj(string Value) { throw NotInStandIn("newNameObj"); }
        public virtual VSPDFCoreIndirectObj newIndirectRefObj(int objNum, int genNum) { throw NotInStandIn("newIndirectRefObj"); }
        public virtual VSPDFCoreObj LookupXRefObj(int objNum, int genNum) { throw NotInStandIn("LookupXRefObj"); }
        public virtual VSPDFCoreIndirectObj AddObj(VSPDFCoreObj Obj) { throw NotInStandIn("AddObj"); }
        public virtual bool deleteObj(VSPDFCoreObj Obj) { throw NotInStandIn("deleteObj"); }
        public virtual VSPDFCoreDictObj getPageDict(int PageNumber) { throw NotInStandIn("getPageDict"); }
        public virtual VSPDFCoreIndirectObj getOutlineFirst() { throw NotInStandIn("getOutlineFirst"); }
        public virtual VSPDFCoreIndirectObj getOutlineFirstChild(VSPDFCoreIndirectObj Outline) { throw NotInStandIn("getOutlineFirstChild"); }
        public virtual VSPDFCoreIndirectObj getOutlineNext(VSPDFCoreIndirectObj Outline) { throw NotInStandIn("getOutlineNext"); }
        public virtual VSPDFCoreIndirectObj newOutline(VSPDFCoreIndirectObj Parent, string Text, int destPageNum) { throw NotInStandIn("newOutline"); }
        public virtual VSPDFCoreIndirectObj newOutlineEx(VSPDFCoreIndirectObj Parent, string Text, int destPageNum, object destY, object destX, object destZ) { throw NotInStandIn("newOutlineEx"); }
        public virtual void deleteOutline(VSPDFCoreIndirectObj OutlineRef) { throw NotInStandIn("deleteOutline"); }
        public virtual int getPageNumFromRef(VSPDFCoreIndirectObj Ref) { throw NotInStandIn("getPageNumFromRef"); }
    }
}
