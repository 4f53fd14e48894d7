// Port helpers for the tests that start stand-ins on 127.0.0.1.
using System;
using System.Net;
using System.Net.Sockets;

namespace StandInHttp
{
    public static class Portas
    {
        /// <summary>A port free when asked, for a stand-in the test starts at once.</summary>
        public static int Livre()
        {
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int porta = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return porta;
        }
    }

    /// <summary>
    /// A 127.0.0.1 port where a service is down: the socket holds it bound and never listens, so
    /// connections are refused and no other process takes the port while this lives.
    /// </summary>
    public sealed class PortaFechada : IDisposable
    {
        private readonly Socket socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);

        public PortaFechada()
        {
            socket.Bind(new IPEndPoint(IPAddress.Loopback, 0));
            Porta = ((IPEndPoint)socket.LocalEndPoint).Port;
        }

        public int Porta { get; }

        /// <summary>"http://127.0.0.1:&lt;port&gt;"</summary>
        public string Url => "http://127.0.0.1:" + Porta;

        public void Dispose() => socket.Close();
    }
}
