using System.ServiceProcess;

namespace Server_Service
{
    static class Program
    {
        /// <summary>The service's entry point: the service control manager (or mono-service) runs it.</summary>
        static void Main()
        {
            ServiceBase.Run(new ServiceBase[] { new DranoLiaileServer() });
        }
    }
}
