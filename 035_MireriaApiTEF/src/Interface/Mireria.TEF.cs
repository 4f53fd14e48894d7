/*
 * Declares the contract between a point-of-sale front end and a TEF payment implementation. The
 * front end calls ITEF methods to run sales, reversals, reprints and administrative or top-up
 * flows. The implementation drives the operator screen by raising the events whose delegates are
 * declared here. The methods that carry operator input (SetEntradaUsuario, VoltarEntradaUsuario,
 * SetDialogOperadorResult, CancelarOperacaoUsuario) pass the answers back. ITEFConfirmacao and
 * ITEFPaygo are narrower contracts, and Bandeiras maps card networks to numeric codes, each with a
 * display text and a five-digit string form.
 */
using Mireria.Api.TEF.Modelo;
using Mireria.Api.TEF.TEFs.SITEF.Tabelas;
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Mireria.Api.TEF.Interface
{
	public delegate void SetMenuEventHandler(string mTexto);

	public delegate void SetTituloMenuEventHandler(string mTexto);

	public delegate void SetMensagemOperadorEventHandler(string mTexto);

	/// <summary>
	/// Requests operator input: mTexto is the prompt, and mVisibilidade, mTamanho and mTipoMascara
	/// describe how the entry is shown and how long it may be; the typed value has a matching way
	/// back in ITEF.SetEntradaUsuario.
	/// </summary>
	public delegate void SetEntradaOperadorEventHandler(string mTexto, bool mVisibilidade, int mTamanho, TipoMascaraEntrada mTipoMascara);

	public delegate void SetBloqueioFuncoesEventHandler(bool mBloquear);

	public delegate void OperacaoFinalizadaEventHandler(bool mSucesso);

	/// <summary>
	/// The TipoDialogOperador value tells the handler which buttons to offer, and the reply goes
	/// through ITEF.SetDialogOperadorResult.
	/// </summary>
	public delegate void SetDialogOperadorEventHandler(TipoDialogOperador mTipoDialog, string mMensagem);

	/// <summary>
	/// Keys and values are plain strings; their format is not fixed by this delegate.
	/// </summary>
	public delegate void RespostaClienteEventHandler(Dictionary<string, string> intPOs);

	/// <summary>
	/// Implicit numbering gives Padrao 0, Credito 1 and Debito 2, so default(TipoOperacao) is
	/// Padrao.
	/// </summary>
	public enum TipoOperacao
	{
		Padrao,
		Credito,
		Debito
	}

	public interface ITEF
	{
		event SetMenuEventHandler OnSetMenu;

		event SetTituloMenuEventHandler OnSetTituloMenu;

		event SetMensagemOperadorEventHandler OnSetMensagemOperador;

		event SetEntradaOperadorEventHandler OnSetEntradaOperador;

		event SetBloqueioFuncoesEventHandler OnSetBloqueioFuncoes;

		event OperacaoFinalizadaEventHandler OnOperacaoFinalizada;

		event SetDialogOperadorEventHandler OnSetDialogOperador;

		event RespostaClienteEventHandler OnRespostaCliente;

		/// <summary>
		/// Optional-parameter defaults on an interface are baked into each call site at compile
		/// time, so changing "" or null here only affects callers after they are rebuilt.
		/// </summary>
		Transacao Autorizar(TipoOperacao mTipoOperacao, decimal ValorOperacao, string DocumentoFiscalVinculado = "", List<SelecaoMenu> mOpcoesSelecionadas = null);

		/// <summary>
		/// Unlike Autorizar this returns nothing, so a caller reads the outcome some other way,
		/// such as GetTransacao or the OnOperacaoFinalizada event.
		/// </summary>
		void AutorizarGerenciavel(TipoOperacao mTipoOperacao, decimal ValorOperacao, string DocumentoFiscalVinculado = "", List<SelecaoMenu> mOpcoesSelecionadas = null);

		/// <summary>
		/// Takes an explicit terminal and has no optional parameters, so every argument must be
		/// supplied.
		/// </summary>
		Transacao AutorizarTransacao(TerminalInfo mDispositivoSelecionado, string DocumentoFiscalVinculado, decimal ValorOperacao);

		Transacao GetTransacao();

		/// <summary>
		/// NaoConfirmar reports only success as a bool, while Cancelar below hands back a Transacao
		/// describing the cancellation.
		/// </summary>
		bool NaoConfirmar(Transacao mTransacaoNaoConfirmar);

		Transacao Cancelar(Transacao mTransacaoCancelar);

		bool Finalizar();

		/// <summary>
		/// Overload of the parameterless Finalizar that receives the transactions to finish
		/// explicitly.
		/// </summary>
		bool Finalizar(List<Transacao> mOperacoes);

		bool ExistemTransacoesPendentes();

		List<Transacao> GetTransacoesPendentes();

		bool GetTEFAtivo();

		Transacao Administrativo();

		void AdministrativoGerenciavel();

		Transacao RecargaCelular();

		void RecargaCelularGerenciavel();

		Transacao CorrespondenteBancario();

		void CorrespondenteBancarioGerenciavel();

		void SetEntradaUsuario(string EntradaCedidaPeloUsuario);

		/// <summary>
		/// cancelarAoFinalizarMenu defaults to false, so a plain call only steps back without
		/// asking for cancellation.
		/// </summary>
		void VoltarEntradaUsuario(bool cancelarAoFinalizarMenu = false);

		/// <summary>
		/// Reply for the dialog raised through OnSetDialogOperador; TipoRespostaDialogOperador
		/// offers OK, SIM and NAO to match the OK and SIM_NAO dialog kinds.
		/// </summary>
		void SetDialogOperadorResult(TipoRespostaDialogOperador RespostaOperador);

		void CancelarOperacaoUsuario();

		/// <summary>
		/// The collected text comes back through the ref Retorno argument, and the bool result
		/// tells whether collection succeeded, so Retorno should only be trusted when it is true.
		/// </summary>
		bool SolicitarCampoPinpad(string MensagemColeta, string MensagemConfirmacao, int TamanhoMinimo, int TamanhoMaximo, ref string Retorno);

		TipoExecucao GetTipoExecucao();

		void Estorno();

		void ReImpressao();

		/// <summary>
		/// Three Estorno overloads exist: no arguments, pre-chosen menu options, or a terminal,
		/// amount, NSU and original date given directly.
		/// </summary>
		void Estorno(List<SelecaoMenu> mOpcoesSelecionadas);

		void Estorno(TerminalInfo mDispositivoSelecionado, decimal ValorAEstornar, string NumeroNSUOriginal, DateTime DataTransacaoOriginal);

		void ReImpressao(List<SelecaoMenu> mOpcoesSelecionadas);

		List<TerminalInfo> GetListaTerminais();

		/// <summary>
		/// The chosen option is written into the ref short argument; the bool result says whether a
		/// selection was obtained.
		/// </summary>
		bool SolicitarMenu(TerminalInfo mDispositivoSelecionado, string mMensagemMenu, List<SelecaoMenu> mMenu, ref short mOpcaoSelecionada);

		bool MostrarMensagemDisplay(TerminalInfo mDispositivoSelecionado, string mMensagemDisplay);

		/// <summary>
		/// The timeout is a short, so the largest value that can be passed is 32767.
		/// </summary>
		bool SolicitarTeclaDisplay(TerminalInfo mDispositivoSelecionado, string mMensagem, ref short mTecla, short mTimeoutSegundos);

		/// <summary>
		/// CaracteresPorLinha defaults to 0 when omitted.
		/// </summary>
		bool ImprimirDocumento(TerminalInfo mDispositivoSelecionado, List<string> mTexto, short CaracteresPorLinha = 0);

		bool ImprimirSimboloDeCodigo(TerminalInfo mDispositivoSelecionado, string mTexto, ImpressaoTipoCodigo mTipoCodigo);

		bool DesconectarDispositivo(TerminalInfo mDispositivoSelecionado);

		bool ImpressaoAvancarPapel(TerminalInfo mDispositivoSelecionado);
	}
}

namespace Mireria.Api.TEF.Interface
{
	/// <summary>
	/// Overload resolution picks Confirmar(Transacao) only when the argument's static type is
	/// Transacao; anything typed as object, even holding a Transacao, binds to Confirmar(object).
	/// </summary>
	public interface ITEFConfirmacao
	{
		bool Confirmar(Transacao transacao);

		bool Confirmar(object transacao);
	}
}

namespace Mireria.Api.TEF.Interface
{
	public interface ITEFPaygo
	{
		/// <summary>
		/// tipoOperacao is a plain int defaulting to 1 rather than a TipoOperacao value, so no enum
		/// check happens at the call.
		/// </summary>
		Transacao Autorizar(decimal valorOperacao, string docVinculado = "", int tipoOperacao = 1);
	}
}

namespace Mireria.Api.TEF.Interface
{
	/// <summary>
	/// Numbering starts at 1, giving Padrao 1, Administrativo 2, Recarga 3, CorrespondenteBancario
	/// 4, Credito 5, Debito 6, Estorno 7 and ReImpressao 8; default(TipoExecucao) is therefore 0,
	/// which has no name.
	/// </summary>
	public enum TipoExecucao
	{
		Padrao = 1,
		Administrativo,
		Recarga,
		CorrespondenteBancario,
		Credito,
		Debito,
		Estorno,
		ReImpressao
	}

	/// <summary>
	/// Values are BARRAS_128 0, BARRAS_ITF 1 and QRCODE 2.
	/// </summary>
	public enum ImpressaoTipoCodigo
	{
		BARRAS_128,
		BARRAS_ITF,
		QRCODE
	}
}

namespace Mireria.Api.TEF.Interface
{
	public enum TipoDialogOperador
	{
		OK,
		SIM_NAO
	}

	/// <summary>
	/// SIM and NAO answer a SIM_NAO dialog, while OK answers an OK dialog.
	/// </summary>
	public enum TipoRespostaDialogOperador
	{
		OK,
		SIM,
		NAO
	}
}

namespace Mireria.Api.TEF.TEFs.SITEF.Tabelas
{
	/// <summary>
	/// Each member's DefaultValue string is its numeric value left-padded to five digits, for
	/// example VISA_ELECTRON 20002 and "20002"; Description holds display text. Both are attribute
	/// metadata reachable only through reflection. Members are out of numeric order, so most values
	/// are explicit.
	/// </summary>
	internal enum Bandeiras
	{
		/// <summary>
		/// OUTRO has value 0 and is therefore default(Bandeiras).
		/// </summary>
		[Description("Outro, não definido")]
		[DefaultValue("00000")]
		OUTRO,
		/// <summary>
		/// Codes fall in three bands: below 10000, 10000 to 10075 and 20001 to 20075. Every member
		/// named as debit is in the 20000 band, but MAXXICARD_CREDITO and others are too, so the
		/// band alone does not decide the card type.
		/// </summary>
		[Description("VISA")]
		[DefaultValue("00001")]
		VISA = 1,
		[Description("VISA ELECTRON")]
		[DefaultValue("20002")]
		VISA_ELECTRON = 20002,
		[Description("MASTERCARD")]
		[DefaultValue("00002")]
		MASTERCARD = 2,
		[Description("Ticket")]
		[DefaultValue("10001")]
		TIKET = 10001,
		/// <summary>
		/// With no explicit value, VISA_VALE takes TIKET's 10001 plus one, i.e. 10002, matching its
		/// DefaultValue. Inserting a member between them would shift VISA_VALE and SODEXO and break
		/// that match.
		/// </summary>
		[Description("Visa Vale")]
		[DefaultValue("10002")]
		VISA_VALE,
		[Description("Sodexo")]
		[DefaultValue("10003")]
		SODEXO,
		[Description("Cabal")]
		[DefaultValue("20003")]
		CABAL = 20003,
		[Description("Nutricash")]
		[DefaultValue("10004")]
		NUTRICASH = 10004,
		/// <summary>
		/// GREENCARD, PLANVALE and BANQUET continue from NUTRICASH 10004 as 10005, 10006 and 10007.
		/// </summary>
		[Description("Greencard")]
		[DefaultValue("10005")]
		GREENCARD,
		[Description("Planvale")]
		[DefaultValue("10006")]
		PLANVALE,
		[Description("Banquet")]
		[DefaultValue("10007")]
		BANQUET,
		[Description("Redeshop Credito")]
		[DefaultValue("00008")]
		REDESHOP_CREDITO = 8,
		[Description("Verocheque")]
		[DefaultValue("10008")]
		VEROCHEQUE = 10008,
		[Description("Sapore")]
		[DefaultValue("10009")]
		SAPORE,
		[Description("BNB Clube")]
		[DefaultValue("10010")]
		BNB_CLUBE,
		[Description("Valecard")]
		[DefaultValue("10011")]
		VALECARD,
		[Description("Cabal Voucher")]
		[DefaultValue("10012")]
		CABAL_VOUCHER,
		[Description("Cabal Debito")]
		[DefaultValue("20012")]
		CABAL_DEBITO = 20012,
		[Description("Elo Voucher")]
		[DefaultValue("10013")]
		ELO_VOUCHER = 10013,
		/// <summary>
		/// GOODCARD restarts at 10015, skipping 10014, which DISCOVERY takes explicitly at the end.
		/// </summary>
		[Description("Goodcard")]
		[DefaultValue("10015")]
		GOODCARD = 10015,
		[Description("Policard")]
		[DefaultValue("10016")]
		POLICARD,
		[Description("Cardsystem")]
		[DefaultValue("10017")]
		CARDSYSTEM,
		[Description("Bonus CBA")]
		[DefaultValue("10018")]
		BONUS_CBA,
		[Description("Alelo")]
		[DefaultValue("10019")]
		ALELO,
		[Description("Banescard")]
		[DefaultValue("10020")]
		BANESCARD,
		[Description("Alelo Refeicao")]
		[DefaultValue("10021")]
		ALELO_REFEICAO,
		[Description("Alelo Alimentacao")]
		[DefaultValue("10022")]
		ALELO_ALIMENTACAO,
		[Description("Alelo Cultura")]
		[DefaultValue("10023")]
		ALELO_Cultura,
		[Description("Ticket Refeicao")]
		[DefaultValue("10024")]
		TIKET_REFEICAO,
		[Description("Ticket Alimentação")]
		[DefaultValue("10025")]
		TIKET_ALIMENTACAO,
		[Description("Ticket Parceiro")]
		[DefaultValue("10026")]
		TIKET_PARCEIRO,
		[Description("Ticket Cultura")]
		[DefaultValue("10027")]
		TIKET_CULTURA,
		[Description("Sodexo Refeicao")]
		[DefaultValue("10028")]
		SODEXO_REFEICAO,
		[Description("Sodexo Alimentacao")]
		[DefaultValue("10029")]
		SODEXO_ALIENTACAO,
		[Description("Sodexo Gift")]
		[DefaultValue("10030")]
		SODEXO_GIFT,
		[Description("Sodexo Premium")]
		[DefaultValue("10031")]
		SODEXO_PREMIUM,
		[Description("Sodexo Cultura")]
		[DefaultValue("10032")]
		SODEXO_CULTURA,
		[Description("Sodexo Combustivel")]
		[DefaultValue("10033")]
		SODEXO_COMBUSTIVEL,
		[Description("Planvale Cultura")]
		[DefaultValue("10051")]
		PLANVALE_CULTURA = 10051,
		[Description("Nutricash Cultura")]
		[DefaultValue("10053")]
		NUTRICASH_CULTURA = 10053,
		[Description("Ticket Combustivel")]
		[DefaultValue("10054")]
		TIKET_COMBUSTIVEL,
		[Description("Valecard Cultura")]
		[DefaultValue("10055")]
		VALECARD_CULTURA,
		[Description("Cabal Credito")]
		[DefaultValue("00030")]
		CABAL_CREDITO = 30,
		[Description("Elo Credito")]
		[DefaultValue("00031")]
		ELO_CREDITO,
		[Description("Elo Debito")]
		[DefaultValue("20032")]
		ELO_DEBITO = 20032,
		[Description("Policard Credito")]
		[DefaultValue("00033")]
		POLICAR_CREDITO = 33,
		[Description("Policard Debito")]
		[DefaultValue("20034")]
		POLICAR_CDEBITO = 20034,
		[Description("Banescard Credito")]
		[DefaultValue("00035")]
		BANESCAD_CREDITO = 35,
		[Description("Banescard Debito")]
		[DefaultValue("20036")]
		BANESCAD_DEBITO = 20036,
		[Description("Sorocred Voucher")]
		[DefaultValue("10037")]
		SOROCRED_VOUCHER = 10037,
		[Description("Hipercard Debito")]
		[DefaultValue("20037")]
		HIPERCARD_DEBITO = 20037,
		[Description("Cetelem Credito")]
		[DefaultValue("00038")]
		CETELEM_CREDITO = 38,
		[Description("Valemulti")]
		[DefaultValue("10039")]
		VALEMULTI_VOUCHER = 10039,
		[Description("Valefrota Voucher")]
		[DefaultValue("10040")]
		VALEFROTA,
		[Description("Sicredi Credito")]
		[DefaultValue("00041")]
		SICREDI_CREDITO = 41,
		[Description("Sicredi Debito")]
		[DefaultValue("20042")]
		SICREDI_DEBITO = 20042,
		[Description("Coopercred Credito")]
		[DefaultValue("00043")]
		COOPERCRED_CREDITO = 43,
		[Description("Coopercred Voucher")]
		[DefaultValue("10044")]
		COOPERCRED_VOUCHER = 10044,
		/// <summary>
		/// A_VISTA and A_VISTA_CREDITO both equal 45, so they compare equal, and converting 45 back
		/// to a name yields only one of them; the two Description texts cannot be told apart from
		/// the value alone.
		/// </summary>
		[Description("A Vista")]
		[DefaultValue("00045")]
		A_VISTA = 45,
		[Description("A Vista Credito")]
		[DefaultValue("00045")]
		A_VISTA_CREDITO = 45,
		[Description("Valefacil")]
		[DefaultValue("10046")]
		VALEFACIL = 10046,
		[Description("VR Refeicao")]
		[DefaultValue("10047")]
		VR_REFEICAO,
		[Description("VR Alimentação")]
		[DefaultValue("10048")]
		VR_ALIMENTACAO,
		[Description("VR Combustivel")]
		[DefaultValue("10049")]
		VR_COMBUSTIVEL,
		/// <summary>
		/// BANRISUL sits at 10052, between PLANVALE_CULTURA 10051 and NUTRICASH_CULTURA 10053,
		/// although it is declared later.
		/// </summary>
		[Description("Banrisul")]
		[DefaultValue("10052")]
		BANRISUL = 10052,
		[Description("Credisystem")]
		[DefaultValue("00057")]
		CREDISYSTEM = 57,
		[Description("Banpara Credito")]
		[DefaultValue("00058")]
		BANDAPA_CREDITO = 58,
		[Description("Banpará Debito")]
		[DefaultValue("20059")]
		BANDAPA_DEBITO = 20059,
		[Description("Amazoncard")]
		[DefaultValue("00060")]
		AMAZONCARD = 60,
		[Description("Yamada")]
		[DefaultValue("00061")]
		YAMADA,
		[Description("Goiascard")]
		[DefaultValue("00062")]
		GIOASCARD,
		[Description("Credpar")]
		[DefaultValue("00063")]
		CREDPAR,
		[Description("Boticario")]
		[DefaultValue("00064")]
		CREDIPAR,
		[Description("Ascard")]
		[DefaultValue("00065")]
		ASCARD,
		[Description("Jetpar")]
		[DefaultValue("00066")]
		JETPAR,
		[Description("Maxxcard")]
		[DefaultValue("00067")]
		MAXXCARD,
		[Description("Garantido")]
		[DefaultValue("00068")]
		GARANTIDO,
		[Description("Amazon Prime")]
		[DefaultValue("00069")]
		AMAZON_PRIME,
		[Description("CredZ")]
		[DefaultValue("00070")]
		CREDZ,
		[Description("VR Beneficio")]
		[DefaultValue("10070")]
		VR_BENEFICIO = 10070,
		[Description("Credishop")]
		[DefaultValue("00071")]
		CRED_SHOP = 71,
		[Description("Sorocred Débito")]
		[DefaultValue("20071")]
		SOROCRED_DEBITO = 20071,
		[Description("Planvale Alimentacao")]
		[DefaultValue("10072")]
		PLANVALE_ALIMENTACAO = 10072,
		[Description("Planvale Refeicao")]
		[DefaultValue("10073")]
		PLANVALE_REFEICAO,
		[Description("Planvale Voucher")]
		[DefaultValue("10074")]
		PLANVALE_COMBUSTIVEL,
		[Description("Planvale Farmacia")]
		[DefaultValue("10075")]
		PLANVALE_FARMACIA,
		/// <summary>
		/// MAXXICARD_DEBITO restarts at 20072, so the next three implicit members become 20073,
		/// 20074 and 20075.
		/// </summary>
		[Description("Maxxicard Debito")]
		[DefaultValue("20072")]
		MAXXICARD_DEBITO = 20072,
		[Description("Maxxicard Credito")]
		[DefaultValue("20073")]
		MAXXICARD_CREDITO,
		[Description("Maxxicard Gift")]
		[DefaultValue("20074")]
		MAXXICARD_GIFT,
		[Description("Maxxicard Combustivel")]
		[DefaultValue("20075")]
		MAXXICARD_COMBUSTIVEL,
		[Description("VR Cultura")]
		[DefaultValue("10050")]
		VR_CULTURA = 10050,
		/// <summary>
		/// DINERS restarts the low band at 3, and the following implicit members run from 4 up to
		/// PRIVATE_LABEL at 7.
		/// </summary>
		[Description("Diners")]
		[DefaultValue("00003")]
		DINERS = 3,
		[Description("American Express")]
		[DefaultValue("00004")]
		AMERICAN_EXPRESS,
		[Description("Sollo")]
		[DefaultValue("00005")]
		SOLLO,
		[Description("Sidecard (Redecard)")]
		[DefaultValue("00006")]
		SIDECARD,
		[Description("Private Label (Redecard)")]
		[DefaultValue("00007")]
		PRIVATE_LABEL,
		[Description("MAESTRO")]
		[DefaultValue("20001")]
		REDESHOP = 20001,
		/// <summary>
		/// PAO_ACUCAR starts at 9 and the implicit run continues through SOROCRED at 15.
		/// </summary>
		[Description("Pão de Açúcar")]
		[DefaultValue("00009")]
		PAO_ACUCAR = 9,
		[Description("Fininvest (Visanet)")]
		[DefaultValue("00010")]
		FININVEST,
		[Description("JCB")]
		[DefaultValue("00011")]
		JCB,
		[Description("HIPERCARD")]
		[DefaultValue("00012")]
		HIPERCAD,
		[Description("Aura")]
		[DefaultValue("00013")]
		AURA,
		[Description("Losango")]
		[DefaultValue("00014")]
		LOSANGO,
		[Description("Sorocred")]
		[DefaultValue("00015")]
		SOROCRED,
		[Description("Discovery")]
		[DefaultValue("10014")]
		DISCOVERY = 10014
	}
}
