// Stand-in for the ERP database server (Microsoft SQL Server): the start-up of the TDS listener.
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading.Tasks;

namespace SqlServerStandIn
{
    public static class Program
    {
        // Settings: --port N (or SQLSERVER_STANDIN_PORT), --data FOLDER (or SQLSERVER_STANDIN_DATA).
        public static int Main(string[] args)
        {
            int port = int.Parse(Setting(args, "--port", "SQLSERVER_STANDIN_PORT") ?? "14333");
            string data = Path.GetFullPath(Setting(args, "--data", "SQLSERVER_STANDIN_DATA") ?? "sqlserver-data");
            Directory.CreateDirectory(data);
            var databases = new Databases(data, Path.Combine(AppContext.BaseDirectory, "schema.sql"));
            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, databases in {data}");
            while (true)
            {
                var client = listener.AcceptTcpClient();
                Task.Run(() => new Session(client, databases).Run());
            }
        }

        static string Setting(string[] args, string name, string env)
        {
            int i = Array.IndexOf(args, name);
            return i >= 0 && i + 1 < args.Length ? args[i + 1] : Environment.GetEnvironmentVariable(env);
        }
    }
}
