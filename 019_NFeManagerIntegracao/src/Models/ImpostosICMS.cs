namespace NFeManager.Integracao.Models
{
    using Attributes;
    using Enums;

    /// <summary>
    /// ICMS group of one item. One enum property carries either CST or CSOSN, so the same model
    /// serves both the normal regime and Simples Nacional. Nullable members can stay absent when
    /// the chosen CST does not use them. The FCP, FCP ST and ICMS efetivo members are plain
    /// decimals, so they are never null and default to zero, and zero cannot be told apart from
    /// "not informed". ST_BaseCalculo is also non-nullable while the other ST values are nullable.
    /// A zero there reads as a real base of zero. Keep this in mind when deciding which tags to
    /// emit.
    /// </summary>
    public class ImpostosICMS
    {
        /// <summary>
        /// N02 CST - Código da Situação Tributária do ICMS
        /// </summary>
        [CamposDoLayout("N", "CST", "3.10")]
        [CamposDoLayout("N", "CSOSN", "3.10")]
        public enumImpostosICMSCST_CSOSN CST_CSOSN { get; set; }

        /// <summary>
        /// N11 orig - Origem da mercadoria
        /// </summary>
        [CamposDoLayout("N", "orig", "3.10")] public enumImpostosICMSOrigem Origem { get; set; }

        /// <summary>
        /// N13 modBC - Modalidade de determinação da BC do ICMS
        /// </summary>
        [CamposDoLayout("N", "modBC", "3.10")]
        public enumImpostosICMSModalidadeBC? ModalidadeBaseCalculoICMS { get; set; }

        /// <summary>
        /// N15 vBC - Valor da BC do ICMS
        /// </summary>
        [CamposDoLayout("N", "vBC", "3.10")]
        public decimal? BaseICMS { get; set; }

        /// <summary>
        /// N16 pICMS - Alíquota do imposto
        /// </summary>
        [CamposDoLayout("N", "pICMS", "3.10")]
        public decimal? AliquotaICMS { get; set; }

        /// <summary>
        /// N17 vICMS - Valor do ICMS
        /// </summary>
        [CamposDoLayout("N", "vICMS", "3.10")]
        public decimal? ValorICMS { get; set; }

        /// <summary>
        /// N18 modBCST - Modalidade de determinação da BC do ICMS ST
        /// </summary>
        [CamposDoLayout("N", "modBCST", "3.10")]
        public enumImpostosICMSModalidadeBC_ST? ST_ModalidadeBaseCalculoICMS { get; set; }

        /// <summary>
        /// N19 pMVAST - Percentual da margem de valor Adicionado do ICMS ST
        /// </summary>
        [CamposDoLayout("N", "pMVAST", "3.10")]
        public decimal? ST_PercentualMVA { get; set; }

        /// <summary>
        /// N20 pRedBCST - Percentual da Redução de BC
        /// </summary>
        [CamposDoLayout("N", "pRedBCST", "3.10")]
        public decimal? ST_ReducaoBC { get; set; }

        /// <summary>
        /// N21 vBCST - Valor da BC do ICMS ST
        /// </summary>
        [CamposDoLayout("N", "vBCST", "3.10")]
        public decimal ST_BaseCalculo { get; set; }

        /// <summary>
        /// N22 pICMSST - Alíquota do imposto do ICMS ST
        /// </summary>
        [CamposDoLayout("N", "pICMSST", "3.10")]
        public decimal? ST_AliquotaICMS { get; set; }

        /// <summary>
        /// N23 pST - Alíquota suportada pelo Consumidor Final. DE 0.00 até 100.00
        /// </summary>
        [CamposDoLayout("N", "pST", "4.00")]
        public decimal? ST_AliquotaICMSSuportadaConsumidorFinal { get; set; }

        /// <summary>
        /// N23a vICMSSubstituto - Valor do ICMS próprio do Substituto cobrado em operação anterior
        ///
        /// Valor do ICMS próprio do Substituto (ST) cobrado em relação do Substituído tributário.
        /// </summary>
        [CamposDoLayout("N", "vICMSSubstituto", "4.00")]
        public decimal? ST_SubstitutoCobradoOperacaoAnterior { get; set; }

        /// <summary>
        /// N24 vICMSST - Valor do ICMS ST
        /// </summary>
        [CamposDoLayout("N", "vICMSST", "3.10")]
        public decimal? ST_ValorICMS { get; set; }

        /// <summary>
        /// N28 pRedBC - Percentual da redução da Base de Cálculo
        /// </summary>
        [CamposDoLayout("N", "pRedBC", "3.10")]
        public decimal? PercentualReducaoICMS { get; set; }

        /// <summary>
        /// N28a vICMSDeson - Valor do ICMS desonerado
        /// </summary>
        [CamposDoLayout("N", "vICMSDeson", "3.10")]
        public decimal? ValorICMSDesonerado { get; set; }

        /// <summary>
        /// N28b motDesICMS - Motivo da Desoneração do ICMS
        /// </summary>
        [CamposDoLayout("N", "motDesICMS", "3.10")]
        public enumImpostosICMSMotivoDesoneracao? MotivoDesoneracaoICMS { get; set; }

        /// <summary>
        /// N29 pDif - Percentual do diferimento (TAG Diferimento)
        /// </summary>
        [CamposDoLayout("N", "pDif", "3.10")]
        public decimal? Diferimento_Percentual { get; set; }

        /// <summary>
        /// N30 vICMSDif - Valor do ICMS Diferido (TAG Diferimento)
        /// </summary>
        [CamposDoLayout("N", "vICMSDif", "3.10")]
        public decimal? Diferimento_ValorICMSDiferido { get; set; }

        /// <summary>
        /// N31 vICMSOp - Valor do ICMS da operação (TAG Diferimento)
        /// </summary>
        [CamposDoLayout("N", "vICMSOp", "3.10")]
        public decimal? Diferimento_ValorICMSOperacao { get; set; }

        /// <summary>
        /// N26 vBCSTRet - Valor da base de cálculo do ICMS ST retido na UF remetente
        /// </summary>
        [CamposDoLayout("N", "vBCSTRet", "3.10")]
        public decimal? ST_BaseCalculoRetido { get; set; }

        /// <summary>
        /// N27 vICMSSTRet - Valor do ICMS Substituição Tributária retido na UF remetente
        /// </summary>
        [CamposDoLayout("N", "vICMSSTRet", "3.10")]
        public decimal? ST_ValorICMSRetido { get; set; }

        /// <summary>
        /// N29 pCredSN - Alíquota aplicável de cálculo do crédito (Simples Nacional).
        /// </summary>
        [CamposDoLayout("N", "pCredSN", "3.10")]
        public decimal? Simples_AliquotaCalculoCredito { get; set; }

        /// <summary>
        /// N30 vCredICMSSN - Valor crédito do ICMS que pode ser aproveitado nos termos do art. 23 da LC 123 (Simples Nacional).
        /// </summary>
        [CamposDoLayout("N", "vCredICMSSN", "3.10")]
        public decimal? Simples_ValorCreditoICMSAproveitavel { get; set; }

        /// <summary>
        /// N17a vBCFCP - Valor da BC do FCP
        /// </summary>
        [CamposDoLayout("N", "vBCFCP", "3.10")]
        public decimal FCP_BaseCalculo { get; set; }

        /// <summary>
        /// N18a pFCP - Percentual do FCP
        /// </summary>
        [CamposDoLayout("N", "pFCP", "3.10")]
        public decimal FCP_Aliquota { get; set; }

        /// <summary>
        /// N19a vFCP - Valor do FCP
        /// </summary>
        [CamposDoLayout("N", "vFCP", "3.10")]
        public decimal FCP_Valor { get; set; }

        /// <summary>
        /// N23a vBCFCPST - Valor da BC do FCP retido por ST
        /// </summary>
        [CamposDoLayout("N", "vBCFCPST", "3.10")]
        public decimal FCPST_BaseCalculo { get; set; }

        /// <summary>
        /// N24a pFCPST - Percentual do FCP retido por Substituição Tributária
        /// </summary>
        [CamposDoLayout("N", "pFCPST", "3.10")]
        public decimal FCPST_Aliquota { get; set; }

        /// <summary>
        /// N25a vFCPST - Valor do FCP ST
        /// </summary>
        [CamposDoLayout("N", "vFCPST", "3.10")]
        public decimal FCPST_Valor { get; set; }

        /// <summary>
        /// N26a vBCFCPSTRet - Valor da BC do FCP retido anteriormente por ST
        /// </summary>
        [CamposDoLayout("N", "vBCFCPSTRet", "3.10")]
        public decimal FCPRetidoST_BaseCalculo { get; set; }

        /// <summary>
        /// N27a pFCPSTRet - Percentual do FCP retido anteriormente por ST
        /// </summary>
        [CamposDoLayout("N", "pFCPSTRet", "3.10")]
        public decimal FCPRetidoST_Aliquota { get; set; }

        /// <summary>
        /// N28a vFCPSTRet - Valor do FCP retido anteriormente por ST
        /// </summary>
        [CamposDoLayout("N", "vFCPSTRet", "3.10")]
        public decimal FCPRetidoST_Valor { get; set; }

        #region 1.2 Informações de repasse

        /// <summary>
        /// Flag that switches on the repasse block below (vBCSTDest, vICMSSTDest). It carries no
        /// layout attribute, so it is a control value and not a tag. The destination values are
        /// nullable and stay null when the flag is off.
        /// </summary>
        public bool ICMSRepasse { get; set; }

        /// <summary>
        /// N32 vBCSTDest - Valor da BC do ICMS ST da UF destino
        /// </summary>
        [CamposDoLayout("N", "vBCSTDest", "3.10")]
        public decimal? STRepasse_BaseCalculoDestino { get; set; }

        /// <summary>
        /// N33 vICMSSTDest - Valor do ICMS ST da UF destino
        /// </summary>
        [CamposDoLayout("N", "vICMSSTDest", "3.10")]
        public decimal? STRepasse_ValorICMSDestino { get; set; }

        #endregion

        #region 1.3 Informações de ICMS efetivo

        /// <summary>
        /// Flag that switches on the ICMS efetivo block below. Like ICMSRepasse it is a control
        /// value with no layout attribute. The four efetivo values are non-nullable decimals, so
        /// they read as zero unless filled. The percentages run from 0.00 to 100.00, for example
        /// 18.00 for 18%.
        /// </summary>
        public bool STEfetido { get; set; }

        /// <summary>
        ///Percentual de redução da BC efetiva (de 0.00 a 100.00).
        /// </summary>
        [CamposDoLayout("N", "pRedBCEfet", "3.10")]
        public decimal STEfetivo_PercentualReducao { get; set; }

        /// <summary>
        /// Valor da BC efetiva
        /// </summary>
        [CamposDoLayout("N", "vBCEfet", "3.10")]
        public decimal STEfetivo_BaseCalculo { get; set; }

        /// <summary>
        /// Alíquota do ICMS efetiva para ICMSDestino. Se o produto em questão (prod) fosse vendido a um destinatário da UF do
        /// autorizado gerador do DF-e (UFEmi).
        /// (De 0.00 a 100.00)
        /// </summary>
        [CamposDoLayout("N", "pICMSEfet", "3.10")]
        public decimal STEfetivo_Aliquota { get; set; }

        /// <summary>
        /// Somatório na NF-e de todos os valores de ICMS efetivo (σ ICMSItemEfetivo)
        /// </summary>
        [CamposDoLayout("N", "vICMSEfet", "3.10")]
        public decimal STEfetivo_Valor { get; set; }
        #endregion

        #region 1.4 Monofásicos

        /// <summary>
        /// N34 qBCMono - Quantidade tributada normal do item para efeito de retenção (NT 2015/003)
        /// </summary>
        [CamposDoLayout("N", "qBCMono", "3.10")]
        public decimal? MonoCombQuantidadeTributada { get; set; }

        /// <summary>
        /// N35 adRemICMS - Alíquota ad rem do ICMS próprio - Normal (NT 2015/003)
        /// </summary>
        [CamposDoLayout("N", "adRemICMS", "3.10")]
        public decimal? MonoCombAliquotaAdRem { get; set; }

        /// <summary>
        /// N36 vICMSMono - Ocorrência de operação com combustíveis sujeitos ao regime monofásico, informar o valor do ICMS calculado anteriormente à retenção/diferimento do ICMS na operação própria - Normal (NT 2015/003)
        /// </summary>
        [CamposDoLayout("N", "vICMSMono", "3.10")]
        public decimal? MonoCombValorICMS { get; set; }

        /// <summary>
        /// N37 qBCMonoReten - Quantidade tributada do item para efeito de retenção (NT 2015/003)
        /// </summary>
        [CamposDoLayout("N", "qBCMonoReten", "3.10")]
        public decimal? MonoCombQuantidadeTributadaRetencao { get; set; }

        /// <summary>
        /// N38 adRemICMSReten - Alíquota ad rem do ICMS próprio - Retenção (NT 2015/003)
        /// </summary>
        [CamposDoLayout("N", "adRemICMSReten", "3.10")]
        public decimal? MonoCombAliquotaAdRemReten { get; set; }

        /// <summary>
        /// N39 vICMSMonoReten - Ocorrência de operação com combustíveis sujeitos ao regime monofásico, informar o valor do ICMS retido anteriormente em razão da Substituição Tributária - Retenção (NT 2015/003)
        /// </summary>
        [CamposDoLayout("N", "vICMSMonoReten", "3.10")]
        public decimal? MonoCombValorICMSReten { get; set; }

        /// <summary>
        /// N40 pRedAdRem - Percentual de redução de alíquota ad rem do ICMS próprio - Retenção (NT 2015/003) Percentual de redução de alíquota ad rem
        /// permitido para o produto por legislação específica (0.00 a 100.00)
        /// </summary>
        [CamposDoLayout("N", "pRedAdRem", "3.10")]
        public decimal? MonoCombPercReducaoAdRem { get; set; }

        /// <summary>
        /// N41 motRedAdRem - Motivo da redução de alíquota ad rem do ICMS próprio (NT 2015/003)
        /// 1=Redução de ad rem devido ao valor da gasolina ser maior/igual ao teto de 65%
        /// 2=Outros
        /// </summary>
        [CamposDoLayout("N", "motRedAdRem", "3.10")]
        public enumMotivoReducaoAdRem MonoCombMotivoReducaoAdRem { get; set; }

        /// <summary>
        /// N34 vICMSMonoOp - Valor do ICMS da operação própria que o destinatário teria direito com combustíveis sujeitos ao regime monofásico (NT 2015/003)
        /// </summary>
        [CamposDoLayout("N", "vICMSMonoOp", "3.10")]
        public decimal? MonoCombValorICMSOperacao { get; set; }

        /// <summary>
        /// N46 vICMSMonoDif - Valor do ICMS Monofásico diferido com combustíveis sujeitos ao regime monofásico
        /// informar o valor do ICMS próprio do substituto calculado anteriormente a retenção, cujo recolhimento foi deferido para etapa posterior – (NT 2015/003)
        /// </summary>
        [CamposDoLayout("N", "vICMSMonoDif", "3.10")]
        public decimal? MonoCombValorICMSDiferido { get; set; }

        /// <summary>
        /// N46 qBCMonoRet - Quantidade tributada retida anteriormente com combustíveis sujeitos ao regime monofásico (NT 2015/003)
        /// </summary>
        [CamposDoLayout("N", "qBCMonoRet", "3.10")]
        public decimal? MonoCombQuantidadeTributadaRetido { get; set; }
        /// <summary>
        /// N34 adRemICMSRet - Alíquota ad rem do ICMS próprio retido com combustíveis sujeitos ao regime monofásico (NT 2015/003)
        /// </summary>
        [CamposDoLayout("N", "adRemICMSRet", "3.10")]
        public decimal? MonoCombAliquotaAdRemRetido { get; set; }

        /// <summary>
        /// N40 vICMSMonoRet - Valor do ICMS Monofásico retido com combustíveis sujeitos ao regime monofásico
        /// informar o valor do ICMS próprio do substituto calculado anteriormente a retenção, cujo recolhimento foi deferido para etapa posterior – (NT 2015/003)
        /// </summary>
        [CamposDoLayout("N", "vICMSMonoRet", "3.10")]
        public decimal? MonoCombValorICMSRetido { get; set; }
        #endregion

        /// <summary>
        /// Indicador se o valor do ICMS desonerado (NT 2016.002) deduz do valor do item (vProd).
        ///
        /// Valores:0=Valor do ICMS desonerado (vICMSDeson) não deduz do valor do item (vProd).
        /// 1=Valor do ICMS desonerado(vICMSDeson) deduz do valor do item(vProd).Nota: Se o campo estiver ausente será considerado 0=Valor do ICMS desonerado(vICMSDeson) não deduz do valor do item(vProd)
        /// </summary>
        [CamposDoLayout("N", "indDeduzDeson", "3.10")]
        public enumImpostosICMSIndDeduzDeson? IndicadorDeduzDeson { get; set; }
    }
}
