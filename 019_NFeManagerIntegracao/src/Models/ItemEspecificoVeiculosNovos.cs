namespace NFeManager.Integracao.Models
{
    using NFeManager.Integracao.Models.Attributes;
    using NFeManager.Integracao.Models.Enums;

    /// <summary>
    /// Este Grupo se destina a comercialização de veículos novos acabados estabelecidos
    /// na legislação tributária (RENAVAM) incluindo autopropulsados, chassi com carroçeria e chassi de veículos rebocadores.
    /// </summary>
    public class ItemEspecificoVeiculosNovos
    {
        /// <summary>
        /// Tipo da operação.
        /// </summary>
        [CamposDoLayout("JA", "tpOp", "3.10")]
        public enumItemEspecificoVeiculoOperacao TipoOperacao { get; set; }

        /// <summary>
        /// Chassi do veículo - VIN
        /// </summary>
        [CamposDoLayout("JA", "chassi", "3.10")]
        public string Chassi { get; set; }

        /// <summary>
        /// Código da cor - Conforme tabela definida pelo Renavam,
        ///
        /// Cor do veículo se pintura simples ou do item básico do acabamento
        /// metalizado se for pintura sólida acrescido do item metalizado.
        ///
        /// Conforme tabela de cores da Montadora. cCor
        /// </summary>
        [CamposDoLayout("JA", "cCor", "3.10")]
        public string CodigoCorMontadora { get; set; }

        /// <summary>
        /// Descrição da cor
        /// </summary>
        [CamposDoLayout("JA", "xCor", "3.10")]
        public string DescricaoCor { get; set; }

        /// <summary>
        /// Potência do motor CV(potência/rotações por minuto)
        /// </summary>
        [CamposDoLayout("JA", "pot", "3.10")]
        public string PotenciaMotor { get; set; }

        /// <summary>
        /// Cilindradas CC (capacidade...)
        /// </summary>
        [CamposDoLayout("JA", "cilin", "3.10")]
        public string Cilindradas { get; set; }

        /// <summary>
        /// Peso Líquido
        /// </summary>
        [CamposDoLayout("JA", "pesoL", "3.10")]
        public string PesoLiquido { get; set; }

        /// <summary>
        /// Peso Bruto
        /// </summary>
        [CamposDoLayout("JA", "pesoB", "3.10")]
        public string PesoBruto { get; set; }

        /// <summary>
        /// Serial (série)
        /// </summary>
        [CamposDoLayout("JA", "nSerie", "3.10")]
        public string NumeroSerie { get; set; }

        /// <summary>
        /// Tipo de combustível.
        /// </summary>
        [CamposDoLayout("JA", "tpComb", "3.10")]
        public string TipoCombustivel { get; set; }

        /// <summary>
        /// Número de motor
        /// </summary>
        [CamposDoLayout("JA", "nMotor", "3.10")]
        public string NumeroMotor { get; set; }

        /// <summary>
        /// Capacidade Máxima de Tração
        /// com 4 casas decimais. (Toneladas)
        /// </summary>
        [CamposDoLayout("JA", "CMT", "3.10")]
        public string CapacidadeMaximaTracao { get; set; }

        /// <summary>
        /// Distância entre eixos.
        /// </summary>
        [CamposDoLayout("JA", "dist", "3.10")]
        public string DistanciaEntreEixos { get; set; }

        /// <summary>
        /// Ano modelo de fabricação
        /// </summary>
        [CamposDoLayout("JA", "anoMod", "3.10")]
        public short AnoModelo { get; set; }

        /// <summary>
        /// Ano de fabricação
        /// </summary>
        [CamposDoLayout("JA", "anoFab", "3.10")]
        public short AnoFabricacao { get; set; }

        /// <summary>
        /// Tipo de pintura.
        /// </summary>
        [CamposDoLayout("JA", "tpPint", "3.10")]
        public string TipoPintura { get; set; }

        /// <summary>
        /// Tipo de veículo.
        /// </summary>
        [CamposDoLayout("JA", "tpVeic", "3.10")]
        public string TipoVeiculo { get; set; }

        /// <summary>
        /// Espécie de veículo.
        /// </summary>
        [CamposDoLayout("JA", "espVeic", "3.10")]
        public ushort EspecieVeiculo { get; set; }

        /// <summary>
        /// Informar o VIN (chassi 17 posições) se o veículo for VDE (veículo para distribuidor).
        /// </summary>
        [CamposDoLayout("JA", "VIN", "3.10")]
        public enumCondicaoChassiVIM CondicaoDoVinChassi { get; set; }

        /// <summary>
        /// Condição do veículo na saída do estabelecimento do fabricante/revendedor:
        ///
        /// 1 - Acabado;
        /// 2 - Inacabado;
        /// 3 - Semiacabado.
        /// </summary>
        [CamposDoLayout("JA", "condVeic", "3.10")]
        public enumCondicaoVeiculo CondicaoDoVeiculo { get; set; }

        /// <summary>
        /// Código da Marca Modelo
        /// </summary>
        [CamposDoLayout("JA", "cMod", "3.10")]
        public uint CodigoMarcaModelo { get; set; }

        /// <summary>
        /// Código da cor do veículo conforme tabela do RENAVAM.
        /// +
        /// Observação: Venda porta a porta,
        /// com o CPF do adquirente, em caravana ou eventos similares
        /// a NF-e será emitida sem a Tag de Veículo.
        /// </summary>
        [CamposDoLayout("JA", "cCorDENATRAN", "3.10")]
        public ushort CodigoCorDenatran { get; set; }

        /// <summary>
        /// Capacidade máxima de lotação
        /// </summary>
        [CamposDoLayout("JA", "lota", "3.10")]
        public ushort CapacidadeMaxima { get; set; }

        /// <summary>
        /// Tipo Restrição
        /// </summary>
        [CamposDoLayout("JA", "tpRest", "3.10")]
        public ushort Resticao { get; set; }
    }
}
