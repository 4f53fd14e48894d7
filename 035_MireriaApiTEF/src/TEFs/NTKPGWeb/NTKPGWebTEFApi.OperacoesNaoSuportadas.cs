using Mireria.Api.TEF.Interface;
using Mireria.Api.TEF.Modelo;
using System;
using System.Collections.Generic;

namespace Mireria.Api.TEF.TEFs.NTKPGWeb
{
    /// <summary>
    /// The rest of ITEF for the POS terminals. The terminal runs its own dialogue with the
    /// customer, so the operator-driven (Gerenciavel) steps, recharge, banking and the
    /// menu-driven reversal and reprint have no counterpart here and throw NotSupportedException;
    /// a reversal goes through Estorno with the original NSU and date.
    /// </summary>
    public partial class NTKPGWebTEFApi
    {
        /// <summary>
        /// The same as the TerminalInfo overload, for callers that name the terminal by its number
        /// (033's table closing on the POS).
        /// </summary>
        public bool MostrarMensagemDisplay(int mDispositivo, string mMensagemDisplay)
        {
            return MostrarMensagemDisplay(new TerminalInfo { terminalId = mDispositivo.ToString() }, mMensagemDisplay);
        }

        public void AutorizarGerenciavel(TipoOperacao mTipoOperacao, decimal ValorOperacao, string DocumentoFiscalVinculado = "", List<SelecaoMenu> mOpcoesSelecionadas = null)
        {
            throw new NotSupportedException();
        }

        public Transacao GetTransacao()
        {
            throw new NotSupportedException();
        }

        public Transacao Cancelar(Transacao mTransacaoCancelar)
        {
            throw new NotSupportedException();
        }

        public bool GetTEFAtivo()
        {
            throw new NotSupportedException();
        }

        public void AdministrativoGerenciavel()
        {
            throw new NotSupportedException();
        }

        public Transacao RecargaCelular()
        {
            throw new NotSupportedException();
        }

        public void RecargaCelularGerenciavel()
        {
            throw new NotSupportedException();
        }

        public Transacao CorrespondenteBancario()
        {
            throw new NotSupportedException();
        }

        public void CorrespondenteBancarioGerenciavel()
        {
            throw new NotSupportedException();
        }

        public void SetEntradaUsuario(string EntradaCedidaPeloUsuario)
        {
            throw new NotSupportedException();
        }

        public void VoltarEntradaUsuario(bool cancelarAoFinalizarMenu = false)
        {
            throw new NotSupportedException();
        }

        public void SetDialogOperadorResult(TipoRespostaDialogOperador RespostaOperador)
        {
            throw new NotSupportedException();
        }

        public void CancelarOperacaoUsuario()
        {
            throw new NotSupportedException();
        }

        public bool SolicitarCampoPinpad(string MensagemColeta, string MensagemConfirmacao, int TamanhoMinimo, int TamanhoMaximo, ref string Retorno)
        {
            throw new NotSupportedException();
        }

        public TipoExecucao GetTipoExecucao()
        {
            throw new NotSupportedException();
        }

        public void Estorno()
        {
            throw new NotSupportedException();
        }

        public void ReImpressao()
        {
            throw new NotSupportedException();
        }

        public void Estorno(List<SelecaoMenu> mOpcoesSelecionadas)
        {
            throw new NotSupportedException();
        }

        public void ReImpressao(List<SelecaoMenu> mOpcoesSelecionadas)
        {
            throw new NotSupportedException();
        }
    }
}
