// Stand-in for the vendor's product activation web server that 014's frmActivation asks
// (ProductActivation.php?active_str=...). It answers every request with the header
// "Status: 2", the answer the program takes as "key not valid": no key is ever accepted.
// VeldaLix.exe.config sends the program's web requests here (defaultProxy 127.0.0.1:8741).
// Usage: mono ActivationRefuser.exe [port]
using System;
using System.Net;

namespace ActivationRefuser
{
    static class Program
    {
        static void Main(string[] args)
        {
            string port = args.Length > 0 ? args[0] : "8741";
            var listener = new HttpListener();
            listener.Prefixes.Add("http://*:" + port + "/");
            listener.Start();
            Console.WriteLine("activation stand-in on port " + port + ": every request is refused");
            while (true)
            {
                HttpListenerContext ctx = listener.GetContext();
                Console.WriteLine("refused: " + ctx.Request.RawUrl);
                ctx.Response.StatusCode = 200;
                ctx.Response.Headers.Add("Status", "2");
                ctx.Response.Close();
            }
        }
    }
}
