/*
 * Builds the API's cash-management record from a local cash-register record. Dates become
 * "yyyy-MM-dd HH:mm:ss" text. Operator, opening and closing users become API user ids through
 * vendor lookups, and typed payment amounts are copied as a list. Each lookup creates its own
 * ControleVendedor on the default local connection string, so a conversion can make up to three
 * database queries. Any user that cannot be resolved is sent as 0 rather than failing the
 * conversion.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager;
using Mireria.DataManager.Controle;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Util;
using System;
using System.Collections.Generic;
using System.Linq;

namespace CalraRio.ApiManager.Conversion
{
    public static class CaixaRegistroToFinanceiroCaixaFuncoes
    {
        public static FinanceiroGerenciamentoCaixaData DoConversion(CaixaRegistro modeloMireria, string deviceId)
        {
            FinanceiroGerenciamentoCaixaData financeiroGerenciamentoCaixaData = new FinanceiroGerenciamentoCaixaData();

            // The closing date is only filled for a closed register; an open one leaves
            // data_fechamento unassigned.
            if (modeloMireria.Fechado)
                financeiroGerenciamentoCaixaData.data_fechamento = modeloMireria.DataFechamento.ToString("yyyy-MM-dd HH:mm:ss");

            financeiroGerenciamentoCaixaData.data_caixa = modeloMireria.DataAbertura.ToString("yyyy-MM-dd HH:mm:ss");

            financeiroGerenciamentoCaixaData.turno = modeloMireria.Turno;

            financeiroGerenciamentoCaixaData.api_device_id = deviceId;

            // The operator is found by numeric id, not by name like the opening and closing users,
            // and an unknown id gives 0.
            financeiroGerenciamentoCaixaData.operador_id = GetUsuarioById(modeloMireria.Operador);

            // Opening and closing user ids are looked up from the name fields; an empty name
            // becomes 0.
            financeiroGerenciamentoCaixaData.usuario_abertura_id = string.IsNullOrEmpty(modeloMireria.UsuarioAbertura) ? 0 : GetUsuarioByName(modeloMireria.UsuarioAbertura);
            financeiroGerenciamentoCaixaData.usuario_fechamento_id = string.IsNullOrEmpty(modeloMireria.UsuarioFechamento) ? 0 : GetUsuarioByName(modeloMireria.UsuarioFechamento);

            // The digitacao list is only created when there is at least one entry, so a null or
            // empty Digitacao leaves the field unassigned instead of sending an empty list.
            if (modeloMireria.Digitacao != null)
                if (modeloMireria.Digitacao.Count() > 0)
                {
                    financeiroGerenciamentoCaixaData.digitacao = new List<FinanceiroGerenciamentoCaixaDigitacao>();
                    foreach (var digitacao in modeloMireria.Digitacao)
                    {
                        financeiroGerenciamentoCaixaData.digitacao.Add(new FinanceiroGerenciamentoCaixaDigitacao()
                        {
                            forma_pagamento_id = digitacao.BrivevoPagamentoId,
                            valor = (decimal)digitacao.ValorInformado
                        });
                    }
                }

            return financeiroGerenciamentoCaixaData;
        }

        /// <summary>
        /// Looks up a vendor by exact name and returns its BriveVoUsuarioID, or 0 if none matches.
        /// The name is placed inside a quoted WHERE literal with single quotes doubled, so O'Hara
        /// becomes Nome = 'O''Hara'. When several vendors share the name, the first returned row
        /// wins.
        /// </summary>
        private static int GetUsuarioByName(string usuarioAbertura)
        {
            ControleVendedor ControleVendedor = new ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal());
            Vendedor usuario_abertura = ControleVendedor.BuscarByWhere(string.Format("Nome = '{0}'", usuarioAbertura?.Replace("'", "''"))).FirstOrDefault();

            if (usuario_abertura != null)
                return usuario_abertura.BriveVoUsuarioID;
            else
                return 0;
        }

        /// <summary>
        /// The long id is narrowed to int before BuscarById. A vendor that is not found gives 0.
        /// </summary>
        private static int GetUsuarioById(long id)
        {
            ControleVendedor ControleVendedor = new ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal());
            Vendedor usuario_abertura = ControleVendedor.BuscarById((int)id);

            if (usuario_abertura != null)
                return usuario_abertura.BriveVoUsuarioID;
            else
                return 0;
        }

        /// <summary>
        /// Returns the first payment method whose name contains the given text, ignoring case
        /// through ToLower. For example, "cartao" matches "Cartao Credito". No match gives null,
        /// and a null argument throws when ToLower is called on it.
        /// </summary>
        private static BriveVoFormaPagamento GetFormaPagamentoBriveVo(string formaSelecionada)
        {
            ControleBriveVoFormaPagamento ControleBriveVoFormaPagamento = new ControleBriveVoFormaPagamento(StringConexaoFactory.GetDefaultStringConnectionLocal());
            var formasPagamento = ControleBriveVoFormaPagamento.BuscarTodos();

            return formasPagamento
                    .Where(f => f.Nome.ToLower().Contains(formaSelecionada.ToLower()))
                    .FirstOrDefault();
        }

    }
}
