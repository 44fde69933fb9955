// Stand-in for what Office, the VSTO loader and Windows do around an add-in: VstoRuntime loads an
// add-in through its entry point with the host's application object and unloads it;
// WindowMessages delivers a WM_COPYDATA text message (the client's reply) to a window the add-in
// created, the way Windows calls the window's WndProc.
using System;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.VisualStudio.Tools.Office;

namespace OfficeStandIn
{
    public static class VstoRuntime
    {
        sealed class Services : IServiceProvider
        {
            readonly object app;
            public Services(object app) { this.app = app; }
            public object GetService(Type t) => t.IsInstanceOfType(app) ? app : null;
        }
        public static void Load(IOfficeEntryPoint addIn, object application)
        {
            addIn.Initialize(new Services(application));
            addIn.InitializeDataBindings();
            addIn.FinishInitialization();
        }
        public static void Unload(IOfficeEntryPoint addIn) => addIn.OnShutdown();
    }

    public static class WindowMessages
    {
        const int WM_COPYDATA = 0x4A;
        public static void SendCopyData(NativeWindow target, string text)
        {
            IntPtr data = Marshal.StringToHGlobalAuto(text);
            IntPtr cds = Marshal.AllocHGlobal(IntPtr.Size * 3);
            try
            {
                Marshal.WriteIntPtr(cds, 0, IntPtr.Zero);
                Marshal.WriteIntPtr(cds, IntPtr.Size, new IntPtr(text.Length * Marshal.SystemDefaultCharSize));
                Marshal.WriteIntPtr(cds, IntPtr.Size * 2, data);
                var m = Message.Create(target.Handle, WM_COPYDATA, IntPtr.Zero, cds);
                typeof(NativeWindow).GetMethod("WndProc", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(target, new object[] { m });
            }
            finally
            {
                Marshal.FreeHGlobal(cds);
                Marshal.FreeHGlobal(data);
            }
        }
    }
}
