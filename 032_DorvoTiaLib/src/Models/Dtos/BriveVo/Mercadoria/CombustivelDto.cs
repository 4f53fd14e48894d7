/*
 * Two plain classes map JSON objects through Newtonsoft.Json, each JsonProperty attribute binding
 * a C# property to a snake_case key, so renaming a property leaves the JSON unchanged but changing
 * a key does not.
 */
using Newtonsoft.Json;

namespace DorvoTia.Lib.Models.Dtos.BriveVo.Mercadoria
{
    public class CombustivelDto
    {
        [JsonProperty("codigo_anp")] public string CodigoANP { get; set; }
        /// <summary>
        /// These percentage fields are decimal, so JSON numbers keep their decimal digits, and a
        /// missing key leaves them at 0.
        /// </summary>
        [JsonProperty("percentual_glp")] public decimal PercentualGLP { get; set; }
        [JsonProperty("percentual_gas_natural_importado")] public decimal PercentualGasNaturalImportado { get; set; }
        [JsonProperty("percentual_gas_natural")] public decimal PercentualGasNatural { get; set; }
        [JsonProperty("valor_partida")] public decimal ValorPartida { get; set; }
    }
    public class MedicamentoDto
    {
        [JsonProperty("codigo_anvisa")] public string CodigoAnvisa { get; set; }
        [JsonProperty("motivo_isencao")] public string MotivoIsencao { get; set; }
    }
}
