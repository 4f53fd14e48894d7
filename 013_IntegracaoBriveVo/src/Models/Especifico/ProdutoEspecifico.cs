namespace IntegracaoBriveVo.Models.Especifico
{
    /// <summary>Product-specific data of a fuel product (ANP code, gas shares, starting value).</summary>
    public class ProdutoEspecifico
    {
        public string codigo_anp { get; set; }
        public string percentual_glp { get; set; }
        public string percentual_gas_natural { get; set; }
        public string percentual_gas_natural_importado { get; set; }
        public string valor_partida { get; set; }
    }
}
