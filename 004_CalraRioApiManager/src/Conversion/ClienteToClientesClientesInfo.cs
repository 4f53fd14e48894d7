/*
 * Converts a local Cliente into the API's client info record. It copies address, document, contact
 * and type fields, sends the birth date only when one is set, and splits the phone into area code
 * and number. It also cleans the CEP through TratarCEP and turns the one-letter person type into
 * "FISICA" or "JURIDICA". NomeFantasia feeds both nome and contato_nome.
 */
using IntegracaoBriveVo.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;
using System;
using System.Collections.Generic;

namespace CalraRio.ApiManager.Conversion
{
    public static class ClienteToClientesClientesInfo
    {
        public static ClienteClientesInfo DoConversion(Cliente modeloMireRia)
        {
            ClienteClientesInfo modeloBriveVo = new ClienteClientesInfo();
            modeloBriveVo.codigo_cidade = modeloMireRia.CodigoCidade.ToString();
            modeloBriveVo.cpf_cnpj = modeloMireRia.CNPJ;

            // A null birth date and DateTime(0), the year-1 minimum, both count as unset and leave
            // data_nascimento unassigned.
            if (modeloMireRia.DataNascimento != null && modeloMireRia.DataNascimento != new DateTime(0))
                modeloBriveVo.data_nascimento = DateUtils.ToDateSafeUSFormat(modeloMireRia.DataNascimento.GetValueOrDefault());

            modeloBriveVo.endereco = modeloMireRia.Endereco;
            modeloBriveVo.numero = modeloMireRia.EnderecoNumero;

            // Padding to 11 lets both Substring calls run on short numbers: "1198765" gives DDD
            // "11" and phone "98765" plus spaces. Digits past the eleventh are dropped, and a null
            // Fone counts as empty.
            string fone = (modeloMireRia.Fone ?? string.Empty).PadRight(11);
            modeloBriveVo.contato_ddd = fone.Substring(0, 2);
            modeloBriveVo.contato_telefone = fone.Substring(2, 9);

            modeloBriveVo.contato_nome = modeloMireRia.NomeFantasia;
            modeloBriveVo.funcionario_id = modeloMireRia.VendedorCodigo.ToString();
            modeloBriveVo.contato_email = modeloMireRia.Email;
            modeloBriveVo.complemento = modeloMireRia.PontoReferencia;
            modeloBriveVo.bairro = modeloMireRia.Bairro;
            modeloBriveVo.cep = TratarCEP(modeloMireRia.CEP);
            modeloBriveVo.cidade = modeloMireRia.Cidade;
            modeloBriveVo.inscricao_estadual = modeloMireRia.IE;
            modeloBriveVo.nome = modeloMireRia.NomeFantasia;
            modeloBriveVo.codigo_cidade = modeloMireRia.CodigoCidade.ToString();
            modeloBriveVo.razao_social = modeloMireRia.RazaoSocial;
            modeloBriveVo.rg = modeloMireRia.RG;
            modeloBriveVo.tipo_cliente_id = modeloMireRia.BriveVo_tipo_cliente_id.ToString();
            modeloBriveVo.tipo_cliente_nome = modeloMireRia.BriveVo_tipo_cliente_nome;

            // The code is compared in lower case, so "F" and "f" both match. Any other letter
            // leaves pessoa unassigned, and a null TipoPessoa throws at ToLower.
            if (modeloMireRia.TipoPessoa.ToLower() == "f")
                modeloBriveVo.pessoa = "FISICA";
            if (modeloMireRia.TipoPessoa.ToLower() == "j")
                modeloBriveVo.pessoa = "JURIDICA";

            modeloBriveVo.razao_social = modeloMireRia.RazaoSocial;
            modeloBriveVo.nome = modeloMireRia.NomeFantasia;

            modeloBriveVo.uf = modeloMireRia.UF;

            return modeloBriveVo;
        }

        /// <summary>
        /// The exact string "     -" becomes empty. Any other non-empty CEP goes through
        /// ToOnlyNumberSafe with "0". Null or empty input returns null, so the API can tell an
        /// empty masked value from a missing one.
        /// </summary>
        private static string TratarCEP(string cep)
        {
            if(cep == "     -")
            {   
                return string.Empty;
            }else if (!string.IsNullOrEmpty(cep))
            {
                return cep.ToOnlyNumberSafe("0");
            }
            else
            {
                return null;
            }
        }
    }
}
