' Issues a customer credit voucher for an order's overpayment as soon as the form loads. Load
' calls Gerar, which asks ValidarGeracaoVale whether the payments flagged for voucher generation
' exceed the order's net amount. If they do, it builds a CreditoCliente for the excess from
' GetValorValeGerar, inserts it, keeps it in mListaCreditoCliente and prints a receipt for each
' stored credit. The caller then reads DialogResult and GetListaCretitosGerados.
Option Compare Text

Imports Mireria.ApiFiscal
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao
Imports CalraRio.Mireria.Util

Public Class frmControleCreditoGerar
    ''' <summary>
    ''' The caller's order object; Gerar may set its ClienteID and Cliente, and the caller sees
    ''' those changes.
    ''' </summary>
    Private mPedido As Pedido
    ''' <summary>
    ''' Stays Nothing until a credit is generated, so GetListaCretitosGerados returns Nothing when
    ''' no voucher was due.
    ''' </summary>
    Private mListaCreditoCliente As List(Of CreditoCliente)
    Private Const STR_VALE As String = "VALE"
    Private Const STR_CREDITO As String = "CREDITO"

    Private Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByRef Pedido As Pedido)
        Me.New()
        mPedido = Pedido
    End Sub

    Private Function GetControleCreditoCliente() As ControleCreditoCliente
        Return ControleFactory(Of CreditoCliente).GetServer()
    End Function

    Private Function GetControleCliente() As ControleCliente
        Return ControleFactory(Of Cliente).GetServer()
    End Function

    Private Function GetControleConfiguracaoGeral() As ControleConfiguracaoGeral
        Return ControleFactory(Of ConfiguracaoGeral).GetLocal()
    End Function

    Private Function ValidarGeracaoVale() As Boolean

        ' Net amount is subtotal minus discount minus trade-in value, and only flagged payments
        ' are summed; an exact payment is not greater, so it yields no voucher.
        If mPedido.Pagamentos.Where(Function(p) p.Tag.PDV_ValeGerar = True).Sum(Function(p) p.ValorDigitado) > mPedido.ValorSubTotal - mPedido.DescontoValor - mPedido.ValorTroca Then
            Return True
        End If

        Return False
    End Function

    Private Function GetValorValeGerar() As Decimal
        Dim valorRestante As Decimal = 0

        For Each v In mPedido.Pagamentos
            If CBool(v.Tag.PDV_ValeGerar) Then
                valorRestante += v.ValorDigitado
            End If
        Next
        ' Example: flagged payments of 100 and 50, with subtotal 120, discount 10 and trade-in 5,
        ' give 150 - 105 = 45 for the voucher; unflagged payments are ignored.
        Return valorRestante - (mPedido.ValorSubTotal - mPedido.DescontoValor - mPedido.ValorTroca)
    End Function

    Private Sub Gerar()
        Try
            If ValidarGeracaoVale() Then
                Dim credito As New CreditoCliente()
                credito.CodigoCliente = 1

                credito.Datas = CalraRio.Mireria.Fiscal.ECF.GetInstancia.DataHoraAtual.ToShortDateString
                credito.Lancamento_DataHora = CalraRio.Mireria.Fiscal.ECF.GetInstancia.DataHoraAtual
                credito.Lancamento_Usuario = Sessao.VendedorLogado.Nome

                ' An order without a customer is given customer 1, which is loaded here, so the
                ' credit is recorded against that customer.
                If mPedido.ClienteID <= 0 Then mPedido.ClienteID = 1 : mPedido.Cliente = GetControleCliente.BuscarById(1)

                If mPedido.Cliente Is Nothing Then mPedido.Cliente = GetControleCliente.BuscarById(mPedido.ClienteID)
                credito.NomeCliente = mPedido.Cliente.RazaoSocial

                If mPedido.ClienteID > 0 Then
                    credito.CodigoCliente = mPedido.ClienteID
                End If

                ' Takes the origin from the first general configuration record; if there is none,
                ' the resulting exception is caught below and the dialog aborts.
                credito.Origem = GetControleConfiguracaoGeral.BuscarTodos().FirstOrDefault.TipoControleCredito
                credito.Pedido = mPedido.ID.ToString
                ' Stored as a currency-formatted string in the current culture, not as a number.
                credito.Valor = GetValorValeGerar.ToString("C")

                ' With NFC-e or SAT enabled, the fiscal number comes from GerenciadorNroNFCe;
                ' otherwise it is the ECF's current coupon number.
                If (MireriaConfig.NFCe_Ativado Or MireriaConfig.SAT_Ativado) Then
                    credito.ResgistroFiscal = New GerenciadorNroNFCe().GetNumero
                Else
                    credito.ResgistroFiscal = CalraRio.Mireria.Fiscal.ECF.GetInstancia.NumeroCupom
                End If

                '// salvar para gerar o ID
                credito.ID = GetControleCreditoCliente.Inserir(credito, False)

                If (mListaCreditoCliente Is Nothing) Then mListaCreditoCliente = New List(Of CreditoCliente)
                mListaCreditoCliente.Add(credito)

                ImprimirComprovantes()
            End If
            ' Also OK when no voucher was due, so callers must allow for a Nothing list.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.DialogResult = DialogResult.Abort

        End Try
    End Sub

    Private Sub ImprimirComprovantes()
        Dim Comprovante As PrintManager.PrintManager.Layouts.Credito.ContraVale
        ' Printing errors only show a warning and are not rethrown, so Gerar still reports OK with
        ' the credit already saved.
        Try
            For Each credito In mListaCreditoCliente
                Comprovante = New PrintManager.PrintManager.Layouts.Credito.ContraVale(credito, Sessao.EmpresaLogada)
                CalraRio.Mireria.Fiscal.ECF.GetInstancia.ImprimirDocumentoPrintManager(Comprovante.GetImpressao, Comprovante.GetCabecalho)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Public Function GetListaCretitosGerados() As List(Of CreditoCliente)
        Return mListaCreditoCliente
    End Function

    Private Sub frmControleCreditoGerar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Gerar()
    End Sub
End Class
