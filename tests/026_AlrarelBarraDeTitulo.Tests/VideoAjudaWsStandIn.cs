// In-process stand-in for the VideoAjuda web service (what VideoAjudaHandler.Buscar posts to),
// started by the tests on a free 127.0.0.1 port. It answers POST Buscar/{codigoApp} with the
// screens registered for that app code; Status and Corpo let a test make it answer an error
// status or an empty body.
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Alrarel.VideoAjuda.API.Models;
using Newtonsoft.Json;

namespace Alrarel.BarraDeTitulo.Tests
{
    public sealed class VideoAjudaWsStandIn : IDisposable
    {
        private readonly HttpListener _listener = new HttpListener();
        public Dictionary<int, List<DadosWSRetorno>> Telas { get; } = new Dictionary<int, List<DadosWSRetorno>>();
        public int Status { get; set; } = 200;
        public string Corpo { get; set; }
        public string Url { get; }

        public VideoAjudaWsStandIn()
        {
            Url = "http://127.0.0.1:" + PortaLivre() + "/api/";
            _listener.Prefixes.Add(Url);
            _listener.Start();
            new Thread(Atender) { IsBackground = true }.Start();
        }

        public static int PortaLivre()
        {
            TcpListener l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int porta = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return porta;
        }

        private void Atender()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = _listener.GetContext(); } catch { return; }
                string corpo = Corpo;
                if (corpo == null)
                {
                    string[] partes = ctx.Request.Url.AbsolutePath.TrimEnd('/').Split('/');
                    Telas.TryGetValue(int.Parse(partes[partes.Length - 1]), out List<DadosWSRetorno> dados);
                    corpo = JsonConvert.SerializeObject(new RetornoWSBusca { Dados = dados ?? new List<DadosWSRetorno>() });
                }
                byte[] bytes = Encoding.UTF8.GetBytes(corpo);
                ctx.Response.StatusCode = Status;
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
                ctx.Response.Close();
            }
        }

        public void Dispose() => _listener.Close();
    }
}
