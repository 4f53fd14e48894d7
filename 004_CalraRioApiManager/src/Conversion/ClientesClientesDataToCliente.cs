/*
 * Converts an API client record into the local Cliente model. It joins area code and phone into
 * one Fone string, cuts person type to its first letter, and turns extra contacts into ClienteFone
 * rows tagged "CONTATO". The price table text comes from the "descricao" key when tabela_preco is
 * a JObject, and is null otherwise. The input object is modified: null contato_ddd and
 * contato_telefone are replaced with empty strings on it.
 */
using IntegracaoBriveVo.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;
using System;
using System.Collections.Generic;

namespace CalraRio.ApiManager.Conversion
{
    public static class ClientesClientesDataToCliente
    {
        public static Cliente DoConversion(ClientesClientesData modeloBriveVo)
        {
            Cliente modeloDataManager = new Cliente();
            // CodigoCidade receives id here, but the codigo_cidade assignment further down
            // replaces it.
            modeloDataManager.ID = modeloBriveVo.id;
            modeloDataManager.CodigoCidade = modeloBriveVo.id;
            modeloDataManager.CNPJ = modeloBriveVo.cpf_cnpj;

            // A CPF/CNPJ longer than 20 characters is stored as an empty string; null or shorter
            // values are kept as given.
            if (!string.IsNullOrEmpty(modeloBriveVo.cpf_cnpj))
                if (modeloBriveVo.cpf_cnpj.Length > 20)
                        modeloDataManager.CNPJ = string.Empty;

            modeloDataManager.Endereco = modeloBriveVo.endereco;
            modeloDataManager.EnderecoNumero = modeloBriveVo.numero;

            // Replacing nulls on the input first keeps the PadLeft and PadRight calls below from
            // throwing.
            modeloBriveVo.contato_ddd = modeloBriveVo.contato_ddd == null ? string.Empty : modeloBriveVo.contato_ddd;
            modeloBriveVo.contato_telefone = modeloBriveVo.contato_telefone == null ? string.Empty : modeloBriveVo.contato_telefone;

            // The area code is padded left to 2 and the number right to 9, then the result is
            // trimmed. For example, "11" and "98765" give "11" + "98765    ", which trims to
            // "1198765". Two empty parts trim to "". Longer numbers are not cut, since padding
            // never shortens.
            modeloDataManager.Fone = string.Format("{0}{1}",
						                modeloBriveVo.contato_ddd.PadLeft(2), 
						                modeloBriveVo.contato_telefone.PadRight(9) 
						                ).Trim();

            modeloDataManager.Email = modeloBriveVo.contato_email;
            modeloDataManager.Bairro = modeloBriveVo.bairro;
            modeloDataManager.CEP = modeloBriveVo.cep;
            modeloDataManager.Cidade = modeloBriveVo.cidade;
            modeloDataManager.IE = modeloBriveVo.inscricao_estadual;
            modeloDataManager.NomeFantasia = modeloBriveVo.nome;
            modeloDataManager.CodigoCidade = modeloBriveVo.codigo_cidade.ToIntSafe();
            modeloDataManager.RazaoSocial = modeloBriveVo.razao_social;
            modeloDataManager.DataNascimento = modeloBriveVo.data_nascimento.ToDateTimeSafe();
            modeloDataManager.VendedorCodigo = modeloBriveVo.funcionario_id.ToIntSafe();
            modeloDataManager.PontoReferencia = modeloBriveVo.complemento;
            modeloDataManager.BriveVo_tipo_cliente_id = modeloBriveVo.tipo_cliente_id;
            modeloDataManager.BriveVo_tipo_cliente_nome = modeloBriveVo.tipo_cliente_nome;
            modeloDataManager.RG = modeloBriveVo.rg;
            modeloDataManager.TipoCliente = modeloBriveVo.tipo_cliente_nome;
            // Keeps only the first letter of pessoa, e.g. "FISICA" to "F"; an empty or null value
            // becomes an empty string.
            modeloDataManager.TipoPessoa = string.IsNullOrEmpty(modeloBriveVo.pessoa) ? string.Empty : modeloBriveVo.pessoa.Substring(0, 1);

            // TipoPessoa is never null at this point. For a natural person ("F"), RazaoSocial is
            // replaced by the trade name.
            if (modeloDataManager.TipoPessoa.ToLower() == "f")
            {
                modeloDataManager.RazaoSocial = modeloDataManager.NomeFantasia;
            }

            modeloDataManager.UF = modeloBriveVo.uf;

            // A null contato_outros leaves TelefonesContatos unassigned. Otherwise each contact
            // becomes a ClienteFone linked to the client id, with contato_id narrowed to int.
            if(modeloBriveVo.contato_outros != null)
            {
                modeloDataManager.TelefonesContatos = new List<ClienteFone>();
                modeloBriveVo.contato_outros.ForEach(contato => {
                    modeloDataManager.TelefonesContatos.Add(new ClienteFone()
                    {
                        ID = (int)contato.contato_id,
                        CodigoCliente = modeloBriveVo.id,
                        DDD = contato.contato_ddd,
                        Fone = contato.contato_telefone,
                        Nome = contato.contato_nome,
                        Tipo = "CONTATO"
                    });
                });
            }

            //setar valialor default para data de cadastro e de nascimento
            modeloDataManager.TipoPreco = (modeloBriveVo.tabela_preco as Newtonsoft.Json.Linq.JObject)?["descricao"]?.ToString();
            // Registration time and Lancamento_DataHora are both set to ten years before the
            // current local time.
            modeloDataManager.DataCadastro = DateTime.Now.AddYears(-10);

            // This replaces the birth date set earlier. Non-empty text is parsed with 1900-01-01
            // passed as the second argument, and empty or null text stores null.
            if (!string.IsNullOrEmpty(modeloBriveVo.data_nascimento))
            {
                modeloDataManager.DataNascimento = CalraRio.ApiManager.Conversion.Util.StringUtils.ToDateTimeSafe(modeloBriveVo.data_nascimento, new DateTime(1900, 1, 1));
            }
            else
            {
                modeloDataManager.DataNascimento = null;
            }

            modeloDataManager.Lancamento_DataHora = DateTime.Now.AddYears(-10);
            // The credit limit and available balance are both read from text through
            // ToDecimalSafeV2.
            modeloDataManager.LimiteCredito = modeloBriveVo.limite_credito.ToDecimalSafeV2();
            modeloDataManager.credito_saldo_disponivel = modeloBriveVo.credito_saldo_disponivel.ToDecimalSafeV2();

            return modeloDataManager;
        }
    }
}
