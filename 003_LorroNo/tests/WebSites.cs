/*
 * Starts a Python web server on a random port for the "web" collection and makes it the default
 * proxy, so each WebRequest, whatever host it names, goes to that server. Dispose kills the
 * server.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Threading;
using Xunit;

// Starts the stand-in web sites (stubs/websites/server.py) and sends every request through them.
public class WebSites : IDisposable
{
    public static readonly string Root = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(typeof(WebSites).Assembly.Location), "../../../.."));
    readonly Process server;
    public readonly WebProxy Proxy;

    public WebSites()
    {
        int port = new Random().Next(20000, 30000);
        server = Process.Start(new ProcessStartInfo("python3", "stubs/websites/server.py " + port) { WorkingDirectory = Root, UseShellExecute = false });
        Proxy = new WebProxy("127.0.0.1", port);
        WebRequest.DefaultWebProxy = Proxy;
        // Waits for the port to accept a connection, with at most 50 tries 100 ms apart. If none
        // succeeds, the constructor still returns.
        for (int i = 0; i < 50; i++)
        {
            try { new System.Net.Sockets.TcpClient("127.0.0.1", port).Close(); break; }
            catch (System.Net.Sockets.SocketException) { Thread.Sleep(100); }
        }
    }

    public void Dispose() { server.Kill(); }
}

[CollectionDefinition("web")]
public class WebCollection : ICollectionFixture<WebSites> { }
