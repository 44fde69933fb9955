// Stand-in for the VSTO 3.0 add-in runtime (Microsoft.Office.Tools.AddIn, OutlookAddIn,
// IOfficeEntryPoint, StartupObjectAttribute, task pane / smart tag collections). The host (Office's
// part) hands the add-in a service provider that gives the application object; through
// IOfficeEntryPoint it runs Initialize, InitializeDataBindings and FinishInitialization (which
// raises Startup) and at the end OnShutdown (which raises Shutdown), the order VSTO uses.
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Microsoft.VisualStudio.Tools.Applications.Runtime
{
    [AttributeUsage(AttributeTargets.Class)]
    public sealed class StartupObjectAttribute : Attribute
    {
        public StartupObjectAttribute(int index) { Index = index; }
        public int Index { get; }
    }

    public interface IHostItemProvider
    {
        object GetHostObject(Type primaryType, string primaryCookie);
    }
}

namespace Microsoft.VisualStudio.Tools.Office
{
    public interface IOfficeEntryPoint
    {
        void Initialize(IServiceProvider hostContext);
        void InitializeDataBindings();
        void FinishInitialization();
        void OnShutdown();
    }
}

namespace Microsoft.Office.Tools
{
    public interface ICachedDataProvider
    {
        bool IsCacheInitialized { get; }
        void FillCachedData(object hostObject);
        void StartCaching(object hostObject, string memberName);
        void StopCaching(object hostObject, string memberName);
        bool IsCached(object hostObject, string memberName);
        bool NeedsFill(object hostObject, string memberName);
    }

    public abstract class AddIn : Component, ISupportInitialize, Microsoft.VisualStudio.Tools.Office.IOfficeEntryPoint
    {
        protected AddIn(string primaryCookie, string identifier) { PrimaryCookie = primaryCookie; Identifier = identifier; }
        public string PrimaryCookie { get; }
        public string Identifier { get; }
        protected IServiceProvider HostContext { get; private set; }
        protected Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider ItemProvider => new HostItems(this);
        class HostItems : Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider
        {
            readonly AddIn owner;
            public HostItems(AddIn owner) { this.owner = owner; }
            public object GetHostObject(Type primaryType, string primaryCookie) => owner.HostContext?.GetService(primaryType);
        }
        // No cached data in a document here: the add-ins skip the cache when this is Nothing.
        protected ICachedDataProvider DataHost => HostContext?.GetService(typeof(ICachedDataProvider)) as ICachedDataProvider;
        public event EventHandler Startup;
        public event EventHandler Shutdown;

        protected T GetHostItem<T>(Type type, string name)
        {
            var item = HostContext.GetService(type);
            if (item == null) throw new InvalidOperationException("The host gives no " + name + ".");
            return (T)item;
        }
        protected virtual void Initialize() { }
        protected virtual void InitializeDataBindings() { }
        protected virtual void FinishInitialization() { }
        protected virtual void OnStartup() { Startup?.Invoke(this, EventArgs.Empty); }
        protected virtual void OnShutdown() { Shutdown?.Invoke(this, EventArgs.Empty); }
        public void BeginInit() { }
        public void EndInit() { }

        void Microsoft.VisualStudio.Tools.Office.IOfficeEntryPoint.Initialize(IServiceProvider hostContext) { HostContext = hostContext; Initialize(); }
        void Microsoft.VisualStudio.Tools.Office.IOfficeEntryPoint.InitializeDataBindings() => InitializeDataBindings();
        void Microsoft.VisualStudio.Tools.Office.IOfficeEntryPoint.FinishInitialization() => FinishInitialization();
        void Microsoft.VisualStudio.Tools.Office.IOfficeEntryPoint.OnShutdown() => OnShutdown();
    }

    public class CustomTaskPaneCollection : ISupportInitialize, IDisposable
    {
        /// <summary>
        /// Keeps none of its arguments and holds no panes; VSTO's collection offers Add and lists
        /// the panes added.
        /// </summary>
        public CustomTaskPaneCollection(Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider itemProvider, IServiceProvider hostContext, string name, object container, string identifier) { }
        public void BeginInit() { }
        public void EndInit() { }
        public void Dispose() { }
    }

    public class SmartTagCollection : ISupportInitialize, IDisposable
    {
        /// <summary>
        /// Likewise keeps nothing and has no Add, unlike VSTO's smart tag collection.
        /// </summary>
        public SmartTagCollection(Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider itemProvider, IServiceProvider hostContext, string name, object container, string identifier) { }
        public void BeginInit() { }
        public void EndInit() { }
        public void Dispose() { }
    }
}

namespace Microsoft.Office.Tools.Outlook
{
    public interface IFormRegion { }

    public abstract class OutlookAddIn : Microsoft.Office.Tools.AddIn
    {
        protected OutlookAddIn(string primaryCookie, string identifier) : base(primaryCookie, identifier) { }
        readonly List<IFormRegion> formRegions = new List<IFormRegion>();
        // The add-ins here declare no form regions: the lists are empty.
        public IList<IFormRegion> GetFormRegions() => formRegions.AsReadOnly();
        /// <summary>
        /// The window is ignored and each call gives a new empty collection of T, where VSTO
        /// returns the regions shown in that window.
        /// </summary>
        public T GetFormRegions<T>(object window) where T : FormRegionReadOnlyCollection, new() => new T();
    }

    public class FormRegionReadOnlyCollection : System.Collections.ObjectModel.ReadOnlyCollection<IFormRegion>
    {
        public FormRegionReadOnlyCollection() : base(new List<IFormRegion>()) { }
        public FormRegionReadOnlyCollection(IList<IFormRegion> list) : base(list) { }
    }
}
