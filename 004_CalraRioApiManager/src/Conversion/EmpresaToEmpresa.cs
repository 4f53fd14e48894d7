/*
 * Converts a remote company record into a local Empresa. Numeric fields go through StringUtils'
 * safe parsers, and text fields are copied as they are. The phone is built by joining the area
 * code and number with a space, so two nulls give a single space. The receipt message is cut to
 * fit, and the service rate depends on a module setting.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;
using System;
using Empresa = Mireria.DataManager.Modelo.Empresa;

namespace CalraRio.ApiManager.Conversion
{
    public class EmpresaToEmpresa
    {
        public static Empresa DoConversion(EmpresaData modeloBriveVo)
        {
            Empresa modeloMireria = new Empresa();
            modeloMireria.ID = StringUtils.ToIntSafe(modeloBriveVo.empresa_id);
            modeloMireria.Bairro = modeloBriveVo.empresa_bairro;
            modeloMireria.CEP = modeloBriveVo.empresa_cep;
            modeloMireria.Cidade = modeloBriveVo.empresa_cidade;
            modeloMireria.CNPJ = modeloBriveVo.empresa_cnpj;
            modeloMireria.CodigoCidade = StringUtils.ToIntSafe(modeloBriveVo.empresa_c_cidade);
            modeloMireria.Endereco = modeloBriveVo.empresa_endereco;
            modeloMireria.IE = modeloBriveVo.empresa_inscricao_estadual;
            modeloMireria.IM = modeloBriveVo.empresa_inscricao_municipal;
            modeloMireria.Nome = modeloBriveVo.empresa_name;
            modeloMireria.NomeFantasia = modeloBriveVo.empresa_fantasia;
            modeloMireria.Numero = modeloBriveVo.empresa_numero;
            modeloMireria.UF = modeloBriveVo.empresa_uf;
            modeloMireria.RazaoSocial = modeloBriveVo.empresa_razao_social;
            modeloMireria.Fone = modeloBriveVo.empresa_fone_ddd + " " + modeloBriveVo.empresa_fone;
            modeloMireria.RegimeTributario = StringUtils.ToIntSafe(modeloBriveVo.empresa_regime_tributario);
            modeloMireria.BriveVo_csc_id = modeloBriveVo.empresa_csc_id;
            modeloMireria.BriveVo_csc_token = modeloBriveVo.empresa_csc_token;
            modeloMireria.BriveVo_nfce_modelo = modeloBriveVo.empresa_nfce_modelo;
            modeloMireria.BriveVo_nfce_proximo_numero = modeloBriveVo.empresa_nfce_proximo_numero;
            modeloMireria.BriveVo_nfce_serie = modeloBriveVo.empresa_nfce_serie;
            // The CSC token is stored twice, once in the BriveVo field and once as the NFC-e CSC
            // code.
            modeloMireria.NFCe_CodigoCSC = modeloBriveVo.empresa_csc_token;
            // An empty CSC id becomes null here, while BriveVo_csc_id above keeps it as
            // received.
            modeloMireria.NFCe_CodigoCSC_Ordem = string.IsNullOrEmpty(modeloBriveVo.empresa_csc_id) ? null : modeloBriveVo.empresa_csc_id;
            modeloMireria.BriveVo_nfce_ambiente = modeloBriveVo.empresa_nfce_ambiente;
            if (modeloBriveVo.empresa_mensagem_pedido != null)
            {
                // Padding to 255 and cutting at 254 caps the message at 254 characters without
                // failing on short text; a 300-character message keeps its first 254, trimmed, and
                // a null message leaves MensagemPadraoECF unset.
                modeloMireria.MensagemPadraoECF = modeloBriveVo.empresa_mensagem_pedido.PadRight(255).Substring(0, 254).Trim();
            }
            modeloMireria.TrocaMensagem = modeloBriveVo.empresa_troca_mensagem;
            modeloMireria.TrocaPrazoDias = StringUtils.ToIntSafe(modeloBriveVo.empresa_troca_prazo);
            modeloMireria.EmpresaMei = modeloBriveVo.empresa_mei;
            modeloMireria.EmpresaSat = modeloBriveVo.empresa_sat;
            modeloMireria.BrivevoNfceNumeroCaixa = modeloBriveVo.empresa_nfce_numero_caixa;
            modeloMireria.MFEChaveValidador = modeloBriveVo.empresa_mfe_chave_validador;

            // The rate is read with the invariant culture; a null or non-numeric rate counts as zero.
            double taxaServico = (double)StringUtils.ToDecimalSafe(modeloBriveVo.taxa_servico);
            // The rate is only copied when the ten-percent bar module is on and the rate is above
            // zero; otherwise TaxaServico keeps the value a new Empresa starts with.
            if (Mireria.Configuracao.MireriaConfig.Modulos_HabilitarBar10PorCento && taxaServico > 0)
                modeloMireria.TaxaServico = taxaServico;
             
            return modeloMireria;
        }
    }
}
