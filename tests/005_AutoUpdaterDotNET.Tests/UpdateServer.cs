using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace AutoUpdaterDotNET.Tests
{
    /// <summary>
    /// Stand-in for the update server, started in-process on a free 127.0.0.1 port: it serves the
    /// version XML and the update package by path, and answers HEAD with the length alone.
    /// </summary>
    internal sealed class UpdateServer : IDisposable
    {
        private readonly HttpListener _listener = new HttpListener();
        private readonly Dictionary<string, byte[]> _files = new Dictionary<string, byte[]>();

        public string BaseUrl { get; }

        public UpdateServer()
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            BaseUrl = "http://127.0.0.1:" + port + "/";
            _listener.Prefixes.Add(BaseUrl);
            _listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        public void Put(string path, byte[] content)
        {
            lock (_files) _files[path] = content;
        }

        private void Serve()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext context;
                try { context = _listener.GetContext(); }
                catch (Exception) { return; }

                byte[] content;
                lock (_files) _files.TryGetValue(context.Request.Url.AbsolutePath.TrimStart('/'), out content);
                var response = context.Response;
                if (content == null)
                    response.StatusCode = 404;
                else
                {
                    response.ContentLength64 = content.Length;
                    if (context.Request.HttpMethod != "HEAD")
                        response.OutputStream.Write(content, 0, content.Length);
                }
                response.Close();
            }
        }

        public void Dispose()
        {
            _listener.Stop();
            _listener.Close();
        }
    }
}
