' A Windows Forms dialog that applies a discount to one table item, typed into txtValor either as
' a percentage or as a currency amount. Both the constructor and Load look up the product's sale
' price through a lazily created ControleMercadoria and use it as mPrecoBruto and Total.
' SalvarDesconto turns the text into Desconto in currency and refreshes the price label. Leaving
' the field converts Desconto into a percentage of Total and checks it against 100% and against
' the allowed limit, which comes from the logged seller or from a supervisor via F1. Confirming
' saves once more and closes with DialogResult.OK, so the caller can read Desconto.
Imports CalraRio.Mireria.Util.Sessao
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Util

Public Class frmBarDescontoItem
  Public Property mMercadoria As Modelo.MesaItem
  Public Property mPrecoBruto As Decimal

  ''' <summary>
  ''' The precoBruto argument is stored, then replaced by the looked-up sale price in
  ''' PopularMercadoria. Reset runs afterwards so Desconto starts at zero.
  ''' </summary>
  Sub New(ByRef mercadoria As Modelo.MesaItem, ByVal precoBruto As Decimal)
    InitializeComponent()
    Me.mMercadoria = mercadoria
    Me.mPrecoBruto = precoBruto
    Me.PopularMercadoria(Me.mMercadoria)
    Reset()
  End Sub

  Public Property Desconto As Decimal
  Public Property Total As Decimal

  Dim precoDesconto As Decimal = 0
  Dim mDescontoPermitido As Decimal = 0
  Dim mPercentualDesconto As Decimal
  Dim mPercentualDescontoNaoArrendodado As Decimal

  Friend Sub Reset(Optional msg As String = Nothing)
    Me.txtValor.ResetText()
    Me.SalvarDesconto()
  End Sub

  Private Sub SalvarDesconto()
    If String.IsNullOrEmpty(txtValor.Text) Then
      txtValor.Text = "0,00"
    End If
    ' An empty field becomes "0,00", so this parses to zero. In percentage mode with valor 10 and
    ' Total 50, Desconto is 10 / 100 * 50 = 5.
    Dim valor = Decimal.Parse(txtValor.Text)
    If rdEmPercentual.Checked Then
      Me.Desconto = valor / 100 * Me.Total * 1
    Else
      Me.Desconto = valor * 1
    End If
    Me.SetLabelPreco()
  End Sub

  Private Sub Fechar()
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  Private Sub SetLabelPreco()
    If mMercadoria IsNot Nothing Then
      Me.lblDescricao.Text = Me.mMercadoria.Descricao
      ' The discounted price is subtracted from mPrecoBruto, while percentages use Total;
      ' PopularMercadoria sets both to the same sale price.
      Me.precoDesconto = Me.mPrecoBruto - (Me.Desconto / 1)
      Me.lblPreco.Text = $"Preço Bruto R$: {Me.mPrecoBruto.ToString("0.00")} | Preço com desconto R$ {Me.precoDesconto.ToString("0.00")}"
    End If
  End Sub

  Private Sub PopularMercadoria(mercadoria As Modelo.MesaItem)
    ' mercadoria is dereferenced here without a Nothing check, unlike in SetLabelPreco.
    Dim mer = GetControleMercadoria.BuscarById(mercadoria.CodigoMercadoria)
    Me.mPrecoBruto = mer.PrecoVenda
    Me.precoDesconto = mer.PrecoVenda
    Me.lblDescricao.Text = mercadoria.Descricao
    Me.lblPreco.Text = $"Preço Bruto R$: {Me.mPrecoBruto.ToString("0.00")} | Preço com desconto R$ {Me.precoDesconto.ToString("0.00")}"
    Me.Total = precoDesconto
    Me.btnConfirmar.Enabled = True
    Me.txtValor.Enabled = True
    Me.txtValor.Text = "0,00"
  End Sub

  Private Sub CalcularDescontoPercentual()
    Me.SalvarDesconto()
    ' With Desconto 5 and Total 50 this gives 10. A Total of zero makes the Decimal division throw
    ' DivideByZeroException.
    Me.mPercentualDescontoNaoArrendodado = 100 * (Me.Desconto / Me.Total) * 1
    Me.mPercentualDesconto = mPercentualDescontoNaoArrendodado
  End Sub

  Private Sub ChecarLimiteDesconto()
    If Me.mPercentualDesconto >= 100 Then
      MessageBox.Show("Desconto não pode ser igual ou maior que 100%", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Me.txtValor.Text = "0,00"
      Me.SalvarDesconto()
      Me.mPercentualDesconto = 0
    Else
      ' Without supervisor passwords, the limit is re-read from the logged seller on every check.
      ' With them, the value from Load or from the last F1 approval is kept.
      If Not MireriaConfig.Vendas_SolicitarSenhaDesconto Then
        Me.mDescontoPermitido = Util.Sessao.VendedorLogado.DescontoMaximo
      End If

      ' With a limit of 10 and a percentage of 12.5, the entry is rejected and Desconto is reset
      ' to zero.
      If Me.mDescontoPermitido < Me.mPercentualDesconto Then
        MessageBox.Show("Limite de desconto excedido!" & vbCrLf & "Limite disponível: " & mDescontoPermitido.ToString("0.00") & "%" & vbCr & "Use o F1 para liberar um desconto de maior valor", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.txtValor.Text = "0,00"
        Me.SalvarDesconto()
        Me.mPercentualDesconto = 0
      End If
    End If
  End Sub


  Private mControleMercadoria As Controle.ControleMercadoria
  ''' <summary>
  ''' One controller is created on first use, pointed at the principal location of the configured
  ''' server type, and reused afterwards.
  ''' </summary>
  Private Function GetControleMercadoria() As Controle.ControleMercadoria
    If mControleMercadoria Is Nothing Then
      mControleMercadoria = New Controle.ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Principal))
      mControleMercadoria.Servidor = MireriaConfig.ServidorTipo
      mControleMercadoria.Local = Enuns.TipoLocal.Principal
    End If

    Return mControleMercadoria
  End Function

  Private Sub frmNumero_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
    If e.KeyCode = Keys.F1 And MireriaConfig.Vendas_HabilitarDesconto Then

      ' F1 does something only when discounts are enabled and supervisor passwords are required.
      ' An approved supervisor's DescontoMaximo replaces the current limit.
      If Not MireriaConfig.Vendas_SolicitarSenhaDesconto Then Return

      Dim frmSenhaSupervisor As New frmSenhaSupervisor()
      If frmSenhaSupervisor.ShowDialog(Me) = DialogResult.OK Then
        mDescontoPermitido = frmSenhaSupervisor.DescontoMaximo
      End If
    End If
  End Sub

  Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs)
    e.Handled = DigitacaoNumerica.Numeros(e, "")
  End Sub

  Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
    ' Re-parsing here makes Desconto match the text as it is shown when the dialog closes.
    Me.SalvarDesconto()
    Me.Fechar()
  End Sub

  Private Sub txtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValor.KeyPress
    e.Handled = DigitacaoNumerica.NumerosComPontuacaoDuasCasas(e, "")
  End Sub

  Private Sub txtValor_Leave(sender As Object, e As EventArgs) Handles txtValor.Leave
    If String.IsNullOrEmpty(txtValor.Text) Then
      Return
    End If
    txtValor.Text = Formatacao.Formatar(Double.Parse(txtValor.Text), 2)
    ' The percentage must be recomputed before ChecarLimiteDesconto, which reads
    ' mPercentualDesconto.
    CalcularDescontoPercentual()
    ChecarLimiteDesconto()
  End Sub

  Private Sub txtValor_KeyUp(sender As Object, e As KeyEventArgs) Handles txtValor.KeyUp
    If e.KeyCode = Keys.Enter And Not String.IsNullOrEmpty(txtValor.Text) Then
      ' Moving focus to the button raises Leave on txtValor, which runs the limit check.
      btnConfirmar.Focus()
    End If
  End Sub

  Private Sub rdEmPercentual_CheckedChanged(sender As Object, e As EventArgs) Handles rdEmPercentual.CheckedChanged
    If rdEmPercentual.Checked Then
      lbOperacao.Text = "Percentual (%)"
      ' Switching mode checks the last percentage, then clears the field so Desconto returns to
      ' zero.
      ChecarLimiteDesconto()
      Reset()
    End If
  End Sub

  Private Sub rdEmValor_CheckedChanged(sender As Object, e As EventArgs) Handles rdEmValor.CheckedChanged
    If rdEmValor.Checked Then
      lbOperacao.Text = "Valor (R$)"
      ChecarLimiteDesconto()
      Reset()
    End If
  End Sub

  Private Sub frmBarDescontoItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    PopularMercadoria(Me.mMercadoria)
    ' This overwrites any limit set before Load with the logged seller's DescontoMaximo.
    Me.mDescontoPermitido = Util.Sessao.VendedorLogado.DescontoMaximo
  End Sub
End Class
