namespace NorteNex.Integracao.API.Models
{
    /// <summary>
    /// Informações de entrega caso utilize terceirizada de entrega
    /// </summary>
    public class OrderDeliveryShip
    {
        /// <summary>
        /// nome da empresa responsável pela entrega
        /// </summary>
        /// <example>Professional Envio</example>
        public string CompanyName { get; set; }
        /// <summary>
        /// nome do serviço utilizado para entrega
        /// </summary>
        /// <example>PAC</example>
        public string ServiceName { get; set; }
        /// <summary>
        /// número da NF-e emitida para entrega
        /// </summary>
        /// <example>2278</example>
        public string NfeNumber { get; set; }
        /// <summary>
        /// Chave da NF-e emitida para entrega
        /// </summary>
        /// <example>00282222222200030220002222222222222222222222222222</example>
        public string NfeKey { get; set; }
        /// <summary>
        /// url para impressão da etiqueta
        /// </summary>
        /// <example>https://www.correios.com.br</example>
        public string LabelUrl { get; set; }
        /// <summary>
        /// código para rastreamento da entrega
        /// </summary>
        /// <example>jj139234961br</example>
        public string LabelTracking { get; set; }
        /// <summary>
        /// Status da entrega
        /// </summary>
        /// <example>issued</example>
        public string Status { get; set; }
    }
}
