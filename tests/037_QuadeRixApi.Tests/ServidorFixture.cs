using System;
using System.Collections.Generic;
using Newtonsoft.Json;
using QuadeRix.Api.Controller;
using QuadeRix.Api.Models;
using QuadeRixServer;
using StandInHttp;

namespace QuadeRix.Api.Tests
{
    /// <summary>A fresh QuadeRix stand-in per test on a free 127.0.0.1 port, and a controller pointed at it.</summary>
    public abstract class ComServidor : IDisposable
    {
        protected const int Estabelecimento = 101;
        protected readonly ServidorQuadeRix Servidor;
        protected readonly UaiController Controller;

        protected ComServidor()
        {
            Servidor = new ServidorQuadeRix(Portas.Livre());
            Servidor.Start();
            Controller = new UaiController(new ConfigModel { AmbienteHomologacao = true, IdEstabelecimento = Estabelecimento, UrlHomologacao = Servidor.Url });
        }

        public void Dispose()
        {
            Servidor.Dispose();
        }

        /// <summary>The "data" payload of a successful answer.</summary>
        protected static T Dados<T>(ResultModel r)
        {
            Xunit.Assert.True(r.Success, r.CodeHttp + " " + r.MessageException);
            return JsonConvert.DeserializeObject<ResultDataModel<T>>(r.Data).data;
        }
    }
}
