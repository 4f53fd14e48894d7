/*
 * Empresa is a response envelope with a validity flag, the raw JSON text, a code, message and
 * human text, a list of Meta entries and one EmpresaData. EmpresaData is a flat record of company
 * registration, contact, address, fiscal numbering and certificate settings. Unlike the
 * ModeloBase-based models nearby, Empresa declares these envelope fields itself.
 */
using System.Collections.Generic;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class Empresa
    {
        /// <summary>
        /// valido and JSONResposta are plain settable properties. They default to false and null
        /// until something assigns them.
        /// </summary>
        public bool valido { get; set; }
        public string JSONResposta { get; set; }


        public int code { get; set; }
        public string message { get; set; }
        public string human { get; set; }
        /// <summary>
        /// A list here, whereas FinanceiroLancamento holds a single Meta.
        /// </summary>
        public List<Meta> meta { get; set; }
        public EmpresaData data { get; set; }

    }


    public class EmpresaData
    {
        /// <summary>
        /// A long, while empresa_id below is a string.
        /// </summary>
        public long id { get; set; }

        public string empresa_id { get; set; }

        public string empresa_name { get; set; }

        public string empresa_fantasia { get; set; }

        public string empresa_razao_social { get; set; }

        public string empresa_cnpj { get; set; }

        public string empresa_email { get; set; }

        public string empresa_fone_ddd { get; set; }

        public string empresa_fone { get; set; }

        public string empresa_inscricao_estadual { get; set; }

        public string empresa_inscricao_municipal { get; set; }

        public string empresa_cep { get; set; }

        public string empresa_endereco { get; set; }

        public string empresa_numero { get; set; }

        public string empresa_complemento { get; set; }

        public string empresa_bairro { get; set; }

        public string empresa_cidade { get; set; }

        public string empresa_c_cidade { get; set; }

        public string empresa_uf { get; set; }

        public string empresa_c_uf { get; set; }
        public string empresa_pais { get; set; }

        public string empresa_c_pais { get; set; }
        public string empresa_regime_tributario { get; set; }

        public string empresa_logomarca { get; set; }

        public string empresa_logomarca_extensao { get; set; }

        public string empresa_csc_token { get; set; }

        public string empresa_csc_id { get; set; }

        public string empresa_certificado { get; set; }

        public string empresa_certificado_senha { get; set; }

        public string empresa_certificado_validade { get; set; }

        /// <summary>
        /// Fiscal numbering settings are stored as numbers, so absent keys deserialize to 0.
        /// </summary>
        public long empresa_nfce_serie { get; set; }

        public int empresa_nfce_ambiente { get; set; }

        public int empresa_nfce_modelo { get; set; }

        public int empresa_nfce_proximo_numero { get; set; }
        
        public string empresa_mensagem_pedido { get; set; }
        
        public string empresa_troca_prazo { get; set; }
        
        public string empresa_troca_mensagem { get; set; }
        
        /// <summary>
        /// Both flags are booleans, so a missing key reads as false.
        /// </summary>
        public bool empresa_mei { get; set; }
        public bool empresa_sat { get; set; }
        public string empresa_nfce_numero_caixa { get; set; }
        
        public string empresa_mfe_chave_validador { get; set; }
        
        /// <summary>
        /// Kept as a string rather than a number, so it must be parsed before any arithmetic.
        /// </summary>
        public string taxa_servico { get; set; }
        
    }


}
