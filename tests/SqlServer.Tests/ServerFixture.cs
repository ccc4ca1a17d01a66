using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using Xunit;

namespace SqlServer.Tests
{
    // Starts the SQL Server stand-in on a free port with an empty data folder, as the README's start command does.
    public sealed class ServerFixture : IDisposable
    {
        readonly Process server;
        readonly string data;
        public readonly int Port;

        public ServerFixture()
        {
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            Port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            data = Path.Combine(Path.GetTempPath(), "sqlserver-standin-" + Guid.NewGuid().ToString("N"));
            server = Process.Start(new ProcessStartInfo("dotnet", $"\"{ServerDll()}\" --port {Port} --data \"{data}\"")
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
            });
            var line = server.StandardOutput.ReadLine();
            if (line == null || !line.Contains("listening")) throw new InvalidOperationException("The SQL Server stand-in did not start: " + line);
        }

        public string ConnectionString(string database) => $"Data Source=127.0.0.1,{Port};Initial Catalog={database};User ID=SYSADM;Password=SYSADM";

        // stubs/SqlServer/bin/<configuration>/net10.0/SqlServer.dll beside this test's own configuration.
        static string ServerDll()
        {
            var dir = new DirectoryInfo(Path.GetDirectoryName(typeof(ServerFixture).Assembly.Location));
            var config = dir.Parent?.Name ?? "Debug";
            for (var d = dir; d != null; d = d.Parent)
            {
                var dll = Path.Combine(d.FullName, "stubs", "SqlServer", "bin", config, "net10.0", "SqlServer.dll");
                if (File.Exists(dll)) return dll;
            }
            throw new FileNotFoundException("Build stubs/SqlServer first: its SqlServer.dll was not found.");
        }

        public void Dispose()
        {
            if (!server.HasExited) server.Kill();
            server.WaitForExit(5000);
            server.Dispose();
            try { Directory.Delete(data, true); } catch (IOException) { }
        }
    }

    [CollectionDefinition("server")]
    public sealed class ServerCollection : ICollectionFixture<ServerFixture> { }
}
