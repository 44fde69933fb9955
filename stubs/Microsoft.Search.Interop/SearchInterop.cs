// Stand-in for the Windows Search SDK interop (Microsoft.Search.Interop): the search manager, the
// catalog manager and its crawl-scope manager, with the members 002's ClsIndexing, MainModule and
// frmOptions call. Windows Search is not on this machine: the crawl scope is kept per catalog in
// this process (user rules added, removed, reverted), and NumberOfItems counts the files that lie
// under the included scopes.
using System;
using System.Collections.Generic;
using System.IO;

namespace Microsoft.Search.Interop
{
    public class CSearchManager
    {
        static readonly Dictionary<string, CSearchCatalogManager> catalogs = new Dictionary<string, CSearchCatalogManager>(StringComparer.OrdinalIgnoreCase);

        public CSearchCatalogManager GetCatalog(string pszCatalog)
        {
            lock (catalogs)
            {
                CSearchCatalogManager c;
                if (!catalogs.TryGetValue(pszCatalog, out c)) { c = new CSearchCatalogManager(pszCatalog); catalogs[pszCatalog] = c; }
                return c;
            }
        }
    }

    public class CSearchManagerClass : CSearchManager { }

    public class CSearchCatalogManager
    {
        readonly CSearchCrawlScopeManager scope = new CSearchCrawlScopeManager();
        internal CSearchCatalogManager(string name) { Name = name; }
        public string Name { get; private set; }
        public CSearchCrawlScopeManager GetCrawlScopeManager() { return scope; }

        /// <summary>Files under the included scopes (file:/// URLs) and not under an excluded one.</summary>
        public int NumberOfItems()
        {
            int n = 0;
            foreach (var root in scope.IncludedPaths())
                if (Directory.Exists(root))
                    foreach (var f in Directory.EnumerateFiles(root, "*", SearchOption.AllDirectories))
                        if (scope.IncludedInCrawlScope(CSearchCrawlScopeManager.ToUrl(f)) != 0) n++;
            return n;
        }
    }

    public class CSearchCrawlScopeManager
    {
        class Rule { public string Url; public bool Include; public bool Default; }
        readonly List<Rule> rules = new List<Rule>();

        internal static string ToUrl(string path) { return "file:///" + path; }
        static string Norm(string url)
        {
            string s = url ?? "";
            if (s.StartsWith("file:///", StringComparison.OrdinalIgnoreCase)) s = s.Substring(8);
            return s.Replace('\\', '/').TrimEnd('/') + "/";
        }

        public void AddUserScopeRule(string pszUrl, int fInclude, int fOverrideChildren, int fFollowFlags)
        {
            string u = Norm(pszUrl);
            if (fOverrideChildren != 0) rules.RemoveAll(r => !r.Default && Norm(r.Url).StartsWith(u, StringComparison.OrdinalIgnoreCase));
            rules.RemoveAll(r => !r.Default && Norm(r.Url).Equals(u, StringComparison.OrdinalIgnoreCase));
            rules.Add(new Rule { Url = pszUrl, Include = fInclude != 0 });
        }

        public void AddDefaultScopeRule(string pszUrl, int fInclude, int fFollowFlags)
        {
            rules.Add(new Rule { Url = pszUrl, Include = fInclude != 0, Default = true });
        }

        public void RemoveScopeRule(string pszRule)
        {
            string u = Norm(pszRule);
            rules.RemoveAll(r => !r.Default && Norm(r.Url).Equals(u, StringComparison.OrdinalIgnoreCase));
        }

        public void RemoveDefaultScopeRule(string pszUrl)
        {
            string u = Norm(pszUrl);
            rules.RemoveAll(r => r.Default && Norm(r.Url).Equals(u, StringComparison.OrdinalIgnoreCase));
        }

        public void RevertToDefaultScopes() { rules.RemoveAll(r => !r.Default); }

        public void SaveAll() { }

        /// <summary>1 when the URL lies under an include rule and the longest matching rule includes it, else 0.</summary>
        public int IncludedInCrawlScope(string pszUrl)
        {
            string u = Norm(pszUrl);
            Rule best = null;
            foreach (var r in rules)
            {
                string ru = Norm(r.Url);
                if (u.StartsWith(ru, StringComparison.OrdinalIgnoreCase) && (best == null || ru.Length >= Norm(best.Url).Length)) best = r;
            }
            return best != null && best.Include ? 1 : 0;
        }

        internal IEnumerable<string> IncludedPaths()
        {
            foreach (var r in rules.ToArray())
                if (r.Include) yield return Norm(r.Url).TrimEnd('/');
        }
    }
}
