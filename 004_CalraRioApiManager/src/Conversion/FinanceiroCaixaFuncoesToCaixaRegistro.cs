/*
 * Builds a local CaixaRegistro from a BriveVo cash-management record. DoConversion copies the id,
 * dates, shift and the given store name, then calls private helpers that resolve people and
 * payment methods. Each helper builds its own controller on the default local connection string,
 * so every lookup is a separate query. The operator and the opening and closing users are all
 * matched on BriveVoUsuarioID in the local seller table. The operator yields the local seller ID,
 * while the other two yield the seller name.
 */
using System.Collections.Generic;
using System.Linq;
using Mireria.DataManager.Controle;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Util;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using CalraRio.ApiManager.Conversion.Util;

namespace CalraRio.ApiManager.Conversion
{
    public static class FinanceiroCaixaFuncoesToCaixaRegistro
    {
        public static CaixaRegistro DoConversion(FinanceiroGerenciamentoCaixaData modeloBrivevo, string lojaOrigem)
        {
            var caixaRegistro = new CaixaRegistro();

            var modelo = modeloBrivevo;

            // GetValueOrDefault turns a null id into the type's default, so a record without an id
            // is stored with IntegracaoId 0.
            caixaRegistro.IntegracaoId = modelo.id.GetValueOrDefault();
            caixaRegistro.DataFechamento = modelo.data_fechamento.ToDateTimeSafe();


            // Campos Datas e DataAbertura preenchidos com data_caixa
            caixaRegistro.Datas = modelo.data_caixa.ToDateTimeSafe();
            caixaRegistro.DataAbertura = modelo.data_caixa.ToDateTimeSafe();

            caixaRegistro.Turno = modelo.turno;
            caixaRegistro.LojaOrigem = lojaOrigem;
            // Operador takes the matched seller's local ID and is 0 when none matches. The two
            // user fields below take the seller name and are empty when none matches.
            caixaRegistro.Operador = GetUsuarioByMireriaId(modelo.operador_id);
            caixaRegistro.UsuarioAbertura = GetUsuarioById(modelo.usuario_abertura_id);
            caixaRegistro.UsuarioFechamento = GetUsuarioById(modelo.usuario_fechamento_id);
            // The whole source record is passed along so that each typed entry can take the
            // register's data_caixa as its date.
            caixaRegistro.Digitacao = GetDigitacao(modelo.digitacao, modelo);

            return caixaRegistro;           
        }

        /// <summary>
        /// Each typed entry becomes a CaixaRegistroDigitacao with its value cast to double, its
        /// payment description and the register date. A null list gives an empty list, not null.
        /// </summary>
        private static List<CaixaRegistroDigitacao> GetDigitacao(List<FinanceiroGerenciamentoCaixaDigitacao> listaDigitacao, FinanceiroGerenciamentoCaixaData caixa)
        {
            var listaCaixaRegistro = new List<CaixaRegistroDigitacao>();
            if (listaDigitacao != null) 
            {
                listaDigitacao.ForEach(e => listaCaixaRegistro.Add(new CaixaRegistroDigitacao()
                {
                    ValorInformado = (double)e.valor,
                    Pagamento = GetFormaPagamentoById(e.forma_pagamento_id),
                    Datas = caixa.data_caixa.ToDateTimeSafe()
                }));
            }          
            return listaCaixaRegistro;
        }

        private static string GetFormaPagamentoById(int forma_pagamento_id)
        {
            // A new controller is built per call, so each typed entry costs its own lookup. An ID
            // with no match gives an empty description.
            var controleFormaPagamento = new ControleFormaPagamento(StringConexaoFactory.GetDefaultStringConnectionLocal());
            var formaPagamento = controleFormaPagamento.BuscarById(forma_pagamento_id);
            if (formaPagamento != null)
                return formaPagamento.Descricao;
            else
                return string.Empty;
        }

        private static string GetUsuarioById(int id)
        {
            var controleVendedor = new ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal());
            // Seller matching uses BriveVoUsuarioID, not the local ID. When several sellers
            // match, the first is taken.
            var cargos = controleVendedor.BuscarByWhere(string.Format("BriveVoUsuarioID = {0}", id));
            if (cargos != null && cargos.Count > 0)
                return cargos.FirstOrDefault().Nome;
            else
                return string.Empty;
        }

        /// <summary>
        /// Uses the same BriveVoUsuarioID match as GetUsuarioById but returns the first match's
        /// local ID, or 0 when nothing matches.
        /// </summary>
        private static int GetUsuarioByMireriaId(int id)
        {
            var controleVendedor = new ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal());
            var cargos = controleVendedor.BuscarByWhere(string.Format("BriveVoUsuarioID = {0}", id));
            if (cargos != null && cargos.Count > 0)
                return cargos.FirstOrDefault().ID;
            else
                return 0;
        }
    }
}
