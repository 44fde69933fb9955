// Adapter for the old Lucene.Net API (1.x/2.x: Field.Text/Keyword/UnStored, IndexWriter(path, analyzer,
// create), IndexReader.Delete, FSDirectory.GetDirectory) that 009_ValreZa is written against. NuGet serves
// only Lucene.Net 4.8, so each member here hands on to 4.8: the index on disk is a real 4.8 index.
// Only the members 009 calls are here.
extern alias LN;
using System;
using System.Collections.Generic;
using System.IO;
using V4 = LN::Lucene.Net;

namespace Lucene.Net.Analysis
{
    public abstract class Analyzer
    {
        internal abstract V4.Analysis.Analyzer Inner { get; }
    }
}

namespace Lucene.Net.Analysis.Standard
{
    public class StandardAnalyzer : Lucene.Net.Analysis.Analyzer
    {
        readonly V4.Analysis.Standard.StandardAnalyzer inner = new V4.Analysis.Standard.StandardAnalyzer(LN::Lucene.Net.Util.LuceneVersion.LUCENE_48);
        internal override V4.Analysis.Analyzer Inner => inner;
    }
}

namespace Lucene.Net.Documents
{
    public sealed class Field
    {
        internal readonly V4.Documents.Field Inner;
        Field(V4.Documents.Field inner) { Inner = inner; }

        /// <summary>Tokenized and stored.</summary>
        public static Field Text(string name, string value) =>
            new Field(new V4.Documents.TextField(name, value ?? "", V4.Documents.Field.Store.YES));

        /// <summary>One untokenized term, stored.</summary>
        public static Field Keyword(string name, string value) =>
            new Field(new V4.Documents.StringField(name, value ?? "", V4.Documents.Field.Store.YES));

        /// <summary>Tokenized, not stored.</summary>
        public static Field UnStored(string name, string value) =>
            new Field(new V4.Documents.TextField(name, value ?? "", V4.Documents.Field.Store.NO));
    }

    public sealed class Document
    {
        internal readonly V4.Documents.Document Inner = new V4.Documents.Document();
        public void Add(Field field) { Inner.Add(field.Inner); }
    }
}

namespace Lucene.Net.Store
{
    public abstract class Directory
    {
        internal abstract V4.Store.Directory Inner { get; }
        internal abstract string Path { get; }
        public abstract void Close();
    }

    public sealed class FSDirectory : Directory
    {
        readonly V4.Store.FSDirectory inner;
        readonly string path;
        FSDirectory(string path) { this.path = System.IO.Path.GetFullPath(path); inner = V4.Store.FSDirectory.Open(this.path); }
        internal override V4.Store.Directory Inner => inner;
        internal override string Path => path;

        public static FSDirectory GetDirectory(string path, bool create)
        {
            if (create && System.IO.Directory.Exists(path))
                foreach (var f in System.IO.Directory.GetFiles(path)) File.Delete(f);
            System.IO.Directory.CreateDirectory(path);
            return new FSDirectory(path);
        }

        public override void Close() { inner.Dispose(); }
    }
}

namespace Lucene.Net.Index
{
    public sealed class Term
    {
        internal readonly V4.Index.Term Inner;
        public Term(string field, string text) { Inner = new V4.Index.Term(field, text); }
    }

    public sealed class IndexWriter
    {
        // In the old API a reader deletes while a writer is open; 4.8 deletes through the writer, so the
        // open writer of each index folder is kept here for IndexReader.Delete.
        internal static readonly Dictionary<string, IndexWriter> Open = new Dictionary<string, IndexWriter>(StringComparer.Ordinal);

        // The old index format had a file named "segments"; callers test for it before opening with
        // create=False. It is written on Close so that test keeps its meaning.
        internal const string OldSegmentsFile = "segments";

        internal readonly V4.Index.IndexWriter Inner;
        readonly string path;

        public IndexWriter(string path, Lucene.Net.Analysis.Analyzer analyzer, bool create)
        {
            this.path = System.IO.Path.GetFullPath(path);
            System.IO.Directory.CreateDirectory(this.path);
            var config = new V4.Index.IndexWriterConfig(LN::Lucene.Net.Util.LuceneVersion.LUCENE_48, analyzer.Inner)
            {
                OpenMode = create ? V4.Index.OpenMode.CREATE : V4.Index.OpenMode.APPEND
            };
            Inner = new V4.Index.IndexWriter(V4.Store.FSDirectory.Open(this.path), config);
            if (create) Inner.Commit();
            lock (Open) Open[this.path] = this;
        }

        public void AddDocument(Lucene.Net.Documents.Document doc) { Inner.AddDocument(doc.Inner); }

        /// <summary>Merges the index down to one segment.</summary>
        public void Optimize() { Inner.ForceMerge(1); }

        public void Close()
        {
            lock (Open) { if (Open.TryGetValue(path, out var w) && w == this) Open.Remove(path); }
            var dir = Inner.Directory;
            Inner.Dispose();
            dir.Dispose();
            File.WriteAllBytes(System.IO.Path.Combine(path, OldSegmentsFile), new byte[0]);
        }
    }

    public sealed class IndexReader
    {
        readonly Lucene.Net.Store.Directory dir;
        V4.Index.DirectoryReader inner;

        IndexReader(Lucene.Net.Store.Directory dir)
        {
            this.dir = dir;
            inner = V4.Index.DirectoryReader.Open(dir.Inner);
        }

        public static IndexReader Open(Lucene.Net.Store.Directory dir) => new IndexReader(dir);

        /// <summary>Removes a stale write lock; the lock of a writer open in this process is left alone,
        /// since Delete goes through that writer.</summary>
        public static void Unlock(Lucene.Net.Store.Directory dir)
        {
            lock (IndexWriter.Open) { if (IndexWriter.Open.ContainsKey(dir.Path)) return; }
            if (V4.Index.IndexWriter.IsLocked(dir.Inner)) V4.Index.IndexWriter.Unlock(dir.Inner);
        }

        /// <summary>Deletes every document holding the term.</summary>
        public int Delete(Term term)
        {
            int before = inner.DocFreq(term.Inner);
            IndexWriter open;
            lock (IndexWriter.Open) IndexWriter.Open.TryGetValue(dir.Path, out open);
            if (open != null)
            {
                open.Inner.DeleteDocuments(term.Inner);
                open.Inner.Commit();
            }
            else
            {
                var config = new V4.Index.IndexWriterConfig(LN::Lucene.Net.Util.LuceneVersion.LUCENE_48, null) { OpenMode = V4.Index.OpenMode.APPEND };
                using (var w = new V4.Index.IndexWriter(dir.Inner, config)) w.DeleteDocuments(term.Inner);
            }
            return before;
        }

        public void Close() { inner?.Dispose(); inner = null; }
    }
}

namespace Lucene.Net.Search
{
    public class BooleanQuery
    {
        internal readonly V4.Search.BooleanQuery Inner = new V4.Search.BooleanQuery();
    }
}
