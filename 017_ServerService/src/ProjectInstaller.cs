/*
 * Registers the program as a Windows service that starts automatically and runs as LocalSystem.
 * InstallUtil's /name, /desc and /account parameters can replace those defaults, both before
 * install and before uninstall. The constructor sets the defaults first, and ApplyParameters then
 * rewrites them from Context.Parameters. Uninstall removes the service by ServiceName, so it must
 * be given the same /name that install was given.
 */
using System.Collections;
using System.ComponentModel;
using System.Configuration.Install;
using System.ServiceProcess;

namespace Server_Service
{
    /// <summary>
    /// Installs the file server (InstallUtil dvProServer.exe /name=DranoLiaileServer /desc=...
    /// /account=localsystem|user [/user= /password=]), as the server manager calls it.
    /// </summary>
    [RunInstaller(true)]
    public class ProjectInstaller : Installer
    {
        private ServiceProcessInstaller fileServerProcess;
        private ServiceInstaller fileServer;

        public ProjectInstaller()
        {
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            this.fileServerProcess = new ServiceProcessInstaller();
            this.fileServer = new ServiceInstaller();
            this.fileServerProcess.Account = ServiceAccount.LocalSystem;
            this.fileServerProcess.Password = null;
            this.fileServerProcess.Username = null;
            this.fileServer.DisplayName = "DranoLiaileServer";
            this.fileServer.ServiceName = "DranoLiaileServer";
            this.fileServer.Description = "Provides Melranex file services.";
            this.fileServer.StartType = ServiceStartMode.Automatic;
            this.Installers.AddRange(new Installer[] { this.fileServerProcess, this.fileServer });
        }

        /// <summary>Takes the name, description and account given on the InstallUtil command line.</summary>
        private void ApplyParameters()
        {
            if (!string.IsNullOrEmpty(Context.Parameters["name"]))
            {
                fileServer.ServiceName = Context.Parameters["name"];
                fileServer.DisplayName = Context.Parameters["name"];
            }
            if (!string.IsNullOrEmpty(Context.Parameters["desc"]))
                fileServer.Description = Context.Parameters["desc"];
            // Any other /account value, or none, keeps LocalSystem. With "user", a missing /user
            // or /password stays null, and the installer then prompts for the credentials.
            if (Context.Parameters["account"] == "user")
            {
                fileServerProcess.Account = ServiceAccount.User;
                fileServerProcess.Username = Context.Parameters["user"];
                fileServerProcess.Password = Context.Parameters["password"];
            }
        }

        protected override void OnBeforeInstall(IDictionary savedState)
        {
            ApplyParameters();
            base.OnBeforeInstall(savedState);
        }

        protected override void OnBeforeUninstall(IDictionary savedState)
        {
            ApplyParameters();
            base.OnBeforeUninstall(savedState);
        }
    }
}
