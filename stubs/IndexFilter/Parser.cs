// Stand-in for Index_Filter.Parser, the Windows IFilter text extractor 009's indexer calls (IFilter is a
// Windows COM facility, not to be had here). Written from its caller: IsParseable tells whether a file's
// text can be read, Parse returns it. It reads plain-text formats, strips the markup of HTML/XML/RTF, and
// reads the text of Office Open XML files (docx, xlsx, pptx) from their zip parts.
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace Index_Filter
{
    public class Parser
    {
        static readonly string[] PlainText = { ".txt", ".csv", ".log", ".ini", ".sql", ".md", ".vb", ".cs", ".json" };
        static readonly string[] Markup = { ".htm", ".html", ".xml" };
        static readonly string[] OpenXml = { ".docx", ".xlsx", ".pptx" };

        static string Ext(string path) => Path.GetExtension(path).ToLowerInvariant();

        public static bool IsParseable(string path)
        {
            string e = Ext(path);
            return File.Exists(path) && (PlainText.Contains(e) || Markup.Contains(e) || OpenXml.Contains(e) || e == ".rtf");
        }

        public static string Parse(string path)
        {
            string e = Ext(path);
            if (PlainText.Contains(e)) return File.ReadAllText(path);
            if (Markup.Contains(e)) return StripTags(File.ReadAllText(path));
            if (e == ".rtf") return Regex.Replace(Regex.Replace(File.ReadAllText(path), @"\\[a-z]+-?\d* ?|[{}]", ""), @"\s+", " ").Trim();
            if (OpenXml.Contains(e))
            {
                var text = new StringBuilder();
                using (var zip = ZipFile.OpenRead(path))
                    foreach (var entry in zip.Entries.Where(z => z.FullName.EndsWith(".xml") &&
                             (z.FullName == "word/document.xml" || z.FullName == "xl/sharedStrings.xml" || z.FullName.StartsWith("ppt/slides/slide"))))
                        using (var r = new StreamReader(entry.Open())) text.AppendLine(StripTags(r.ReadToEnd()));
                return text.ToString();
            }
            throw new NotSupportedException("No filter for " + e);
        }

        static string StripTags(string s) =>
            System.Net.WebUtility.HtmlDecode(Regex.Replace(Regex.Replace(s, "<[^>]*>", " "), @"\s+", " ")).Trim();
    }
}
