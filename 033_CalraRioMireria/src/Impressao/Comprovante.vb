' Builds and prints an exchange receipt for one sale order. The constructor stores the order and
' sets the header and body font sizes. Imprimir then runs SetCabecalho and SetCorpo, which append
' lines to ListaLinhasCabecalho and ListaCorpo, and sends both lists to the default printer. The
' header is added only when the PMImprimirCabecalho setting is on, and it uses the logged-in
' company from Sessao. The body shows the shop, a fiscal document number picked by the enabled
' fiscal mode, the sale date and the exchange deadline.
Imports Mireria
Imports CalraRio.Mireria.Util

Namespace Impressao
Public Class Comprovante
    Inherits ImpressaoBase

    ''' <summary>
    ''' Order being printed, exposed read-only as PedidoTroca. It is assigned only in the
    ''' constructor.
    ''' </summary>
    Private mPedido As DataManager.Modelo.Pedido
    ''' <summary>
    ''' Stays Nothing until SetCorpo reads the logged-in company into it.
    ''' </summary>
    Private mEmpresa As DataManager.Modelo.Empresa
    ''' <summary>
    ''' Wrap width for body lines. The 48-dash separator in SetCorpo fills exactly this width.
    ''' </summary>
    Private Const QUANTIDADE_CARACTERES As Integer = 48
    ''' <summary>
    ''' Created on first use by GetControleVendedor and reused after that.
    ''' </summary>
    Private mControleVendedor As DataManager.Controle.ControleVendedor
    Private mControleMercadoria As DataManager.Controle.ControleMercadoria
    Public ReadOnly Property PedidoTroca As DataManager.Modelo.Pedido
        Get
            Return mPedido
        End Get
    End Property

    ''' <summary>
    ''' Header lines use size 10 and body lines size 7, but SetCorpo still hardcodes 10 for the
    ''' exchange message lines.
    ''' </summary>
    Sub New(ByVal PedidoTroca As DataManager.Modelo.Pedido)

        mPedido = PedidoTroca

        TamanhoFonteCabecalho = 10
        TamanhoFonteCorpo = 7

    End Sub
    Sub SetCorpo()

        Dim mMensagemCuponFiscal As String
        Dim mNumeroCupomFiscal As String

        ' The company is read again on every call, so a later change of logged-in company shows up
        ' on the next print.
        mEmpresa = Sessao.EmpresaLogada

        ' The first enabled mode wins, in the order NFCe, SAT, MEI. For example, with both NFCe
        ' and SAT on, the label is "NFCe". All three modes print NFCe_NRO, and only the fallback
        ' uses NumeroCupomFiscal.
        If Configuracao.MireriaConfig.NFCe_Ativado Then
            mNumeroCupomFiscal = mPedido.NFCe_NRO
            mMensagemCuponFiscal = "NFCe"
        ElseIf Configuracao.MireriaConfig.SAT_Ativado Then
            mNumeroCupomFiscal = mPedido.NFCe_NRO
            mMensagemCuponFiscal = "SAT"
        ElseIf Configuracao.MireriaConfig.MEI_Ativado Then
            mNumeroCupomFiscal = mPedido.NFCe_NRO
            mMensagemCuponFiscal = "Número Doc"
        Else
            mNumeroCupomFiscal = mPedido.NumeroCupomFiscal
            mMensagemCuponFiscal = "CUPOM FISCAL"
        End If

        AdicionarDividirLinhas("", QUANTIDADE_CARACTERES, TamanhoFonteCorpo, FontStyle.Regular, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda, False)
        AdicionarDividirLinhas("           COMPROVANTE PARA TROCA               ", QUANTIDADE_CARACTERES, TamanhoFonteCorpo, FontStyle.Regular, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda, False)
        AdicionarDividirLinhas("------------------------------------------------", QUANTIDADE_CARACTERES, TamanhoFonteCorpo, FontStyle.Regular, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda, False)
        AdicionarDividirLinhas("", QUANTIDADE_CARACTERES, TamanhoFonteCorpo, FontStyle.Regular, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda, False)
        AdicionarDividirLinhas("", QUANTIDADE_CARACTERES, TamanhoFonteCorpo, FontStyle.Regular, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda, False)
        ' Space(12) shifts these three lines twelve characters to the right inside the
        ' 48-character width.
        AdicionarDividirLinhas(Space(12) & String.Format("Loja:    :{0}", Dep.Uteis.nz(mEmpresa.NomeFantasia, mEmpresa.RazaoSocial)), QUANTIDADE_CARACTERES, TamanhoFonteCorpo, FontStyle.Regular, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda, False)
        AdicionarDividirLinhas(Space(12) & String.Format("{0}:    :{1}", mMensagemCuponFiscal, mNumeroCupomFiscal), QUANTIDADE_CARACTERES, TamanhoFonteCorpo, FontStyle.Regular, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda, False)
        AdicionarDividirLinhas(Space(12) & String.Format("Data:    :{0}", mPedido.DataVenda.ToShortDateString), QUANTIDADE_CARACTERES, TamanhoFonteCorpo, FontStyle.Regular, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda, False)
        mMensagemCuponFiscal = IIf(Configuracao.MireriaConfig.Vendas_PesquisarPorComanda, "Comanda", "Mesa")
        AdicionarDividirLinhas("", QUANTIDADE_CARACTERES, 10, FontStyle.Regular, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda, False)
        AdicionarDividirLinhas(mEmpresa.TrocaMensagem, QUANTIDADE_CARACTERES, 10, FontStyle.Regular, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda, False)
        AdicionarDividirLinhas("TROCA PODE SER EFETUADA ATÉ O DIA :", QUANTIDADE_CARACTERES, TamanhoFonteCorpo, FontStyle.Regular, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda, False)
        ' The deadline is DataVenda plus TrocaPrazoDias days. A 30-day term prints the date 30
        ' days after the sale followed by "(30 DIAS)".
        AdicionarDividirLinhas(String.Format("{0} ({1} DIAS)", DateAdd(DateInterval.Day, mEmpresa.TrocaPrazoDias, mPedido.DataVenda).ToShortDateString, mEmpresa.TrocaPrazoDias), QUANTIDADE_CARACTERES, TamanhoFonteCorpo, FontStyle.Regular, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda, False)

    End Sub

    Sub SetCabecalho()

        ' When this setting is off, the header list gets nothing and only the body is printed.
        If Configuracao.MireriaConfig.PMImprimirCabecalho Then

            Dim VendedorAtual As DataManager.Modelo.Vendedor
            VendedorAtual = GetControleVendedor.BuscarById(mPedido.VendedorID)

            Dim cEmp As DataManager.Modelo.Empresa
            cEmp = Sessao.EmpresaLogada

            AdicionarCabecalho(Dep.Uteis.nz(cEmp.NomeFantasia, cEmp.RazaoSocial), TamanhoFonteCabecalho, FontStyle.Bold, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda)
            AdicionarCabecalho(String.Format("{0} {1}-{2}", cEmp.Endereco, cEmp.Bairro, cEmp.UF), TamanhoFonteCabecalho, FontStyle.Bold, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda)

            Dim nomeCampoCPF_ou_CNPJ = "CNPJ:"
            ' In MEI mode the document label widens to "CPF\CNPJ:" while the same CNPJ field is
            ' printed.
            If Configuracao.MireriaConfig.MEI_Ativado Then
                nomeCampoCPF_ou_CNPJ = "CPF\CNPJ:"
            End If

            AdicionarCabecalho(String.Format("{0}{1}        IE:{2}", nomeCampoCPF_ou_CNPJ, cEmp.CNPJ, cEmp.IE), TamanhoFonteCabecalho, FontStyle.Bold, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda)
            ' This prints the time of printing, not the sale time.
            AdicionarCabecalho(String.Format("Data/Hora {0}   ", Date.Now, cEmp.IE), TamanhoFonteCabecalho, FontStyle.Bold, PrintManager.PrintManager.Enums.TipoAlinhamento.Esquerda)

        End If

    End Sub

    ''' <summary>
    ''' The header and body must be filled before the printer call reads ListaCorpo and
    ''' ListaLinhasCabecalho.
    ''' </summary>
    Sub Imprimir()

        SetCabecalho()
        SetCorpo()

        GetImpressoraConferenciaSetor(DataManager.Modelo.GerenciadorImpressao.ImpressoraConfigEnum.Padrao, 0).Imprimir(ListaCorpo, ListaLinhasCabecalho, False, 54)

    End Sub

    ''' <summary>
    ''' Lazy Load.
    ''' </summary>
    Private Function GetControleVendedor() As DataManager.Controle.ControleVendedor

        ' The controller is built once with the local connection string for the configured server
        ' type. Its Servidor and Local are then set to those same values.
        If mControleVendedor Is Nothing Then
            mControleVendedor = New DataManager.Controle.ControleVendedor(DataManager.Util.StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Local))
            mControleVendedor.Servidor = Configuracao.MireriaConfig.ServidorTipo
            mControleVendedor.Local = Configuracao.Enuns.TipoLocal.Local
        End If
        Return mControleVendedor

    End Function
End Class
End Namespace
