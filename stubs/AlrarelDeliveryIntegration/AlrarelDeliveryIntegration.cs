// Stand-in for the maker's alrarel.delivery.integration client library (the SoftDelivery courier
// service). 033's frmDeliveryManager builds a Configuration and a DeliveriesApi from its SoftDelivery_*
// settings and, on its _softDeliveryTimer, reads each sent order's courier status (GetDelivery). The
// courier service is kept in memory (Entregas): its deliveries, by id, with their status.
using System;
using System.Collections.Generic;

namespace alrarel.delivery.integration.Client
{
    public class Configuration
    {
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
        public bool AmbienteDeTestes { get; set; }
    }

    /// <summary>An error answer of the service: its HTTP status.</summary>
    public class ApiException : Exception
    {
        public ApiException(int errorCode, string message) : base(message)
        {
            ErrorCode = errorCode;
        }

        public int ErrorCode { get; set; }
    }
}

namespace alrarel.delivery.integration.Model
{
    public class Delivery
    {
        public string Id { get; set; }
        /// <summary>PENDING, ARRIVED_AT_STORE, FINISHED, CANCELLED…</summary>
        public string Status { get; set; }
        public string StatusDescription { get; set; }
    }
}

namespace alrarel.delivery.integration.Api
{
    using alrarel.delivery.integration.Client;
    using alrarel.delivery.integration.Model;

    public class DeliveriesApi
    {
        public DeliveriesApi(Configuration configuration)
        {
            Configuration = configuration;
        }

        public Configuration Configuration { get; }

        /// <summary>The delivery as the courier service has it now (404 when unknown, 401 without credentials).</summary>
        public Delivery GetDelivery(string id)
        {
            if (string.IsNullOrEmpty(Configuration?.ClientId) || string.IsNullOrEmpty(Configuration.ClientSecret))
                throw new ApiException(401, "Credenciais não informadas");
            lock (Entregas.Trava)
            {
                if (!Entregas.Todas.TryGetValue(id ?? "", out var entrega))
                    throw new ApiException(404, "Entrega " + id + " não encontrada");
                return new Delivery { Id = entrega.Id, Status = entrega.Status, StatusDescription = entrega.StatusDescription };
            }
        }
    }

    /// <summary>The courier service's deliveries, as it moves them along.</summary>
    public static class Entregas
    {
        internal static readonly object Trava = new object();
        internal static readonly Dictionary<string, Delivery> Todas = new Dictionary<string, Delivery>();

        /// <summary>The courier service sets a delivery's status (a new delivery when the id is new).</summary>
        public static void Atualizar(string id, string status, string descricao)
        {
            lock (Trava)
                Todas[id] = new Delivery { Id = id, Status = status, StatusDescription = descricao };
        }
    }
}
