using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using WebServices;

/// <summary>The web stand-in, started in-process on a free port for the tests of one class.</summary>
public sealed class StandIn : IDisposable
{
    public readonly string Url;
    private readonly WebServer server;

    public StandIn()
    {
        var l = new TcpListener(IPAddress.Loopback, 0);
        l.Start();
        int port = ((IPEndPoint)l.LocalEndpoint).Port;
        l.Stop();
        server = new WebServer(port, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.json"));
        server.Start();
        Url = "http://127.0.0.1:" + port;
    }

    public void Dispose() { server.Stop(); }
}
