namespace NorteNex.Integracao.API.Models
{
    /// <summary>
    /// Avaliação do pędido feita pelo consumidor
    /// </summary>
    public class OrderRating
    {
        public int Score { get; set; }
        public string Comment { get; set; }
    }
}
