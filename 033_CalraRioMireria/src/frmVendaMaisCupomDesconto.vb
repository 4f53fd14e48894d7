' Lets the operator apply or remove a discount coupon on an order, checking codes against the
' VendasMaisUtil service and handing the chosen code, discount value and discount type back to the
' caller through public fields. One button toggles between applying and removing, depending on
' _cupomAplicado. When the constructor receives a coupon that was already redeemed, the form opens
' with that coupon shown as applied. Removing that coupon asks the service to reverse the
' redemption and records success in mCupomEstornado. Confirmar returns DialogResult OK only for a
' newly applied coupon; a redeemed coupon leaves through Voltar instead.
Imports Newtonsoft.Json.Linq
Imports CalraRio.Mireria.Utils.Vendas.VendaMais
Imports DataModel.pedidos
Imports System.Net
Imports Mireria.Configuracao.Enuns

Public Class frmVendaMaisCupomDesconto
    ''' <summary>
    ''' The discount fields are set before AplicarCupom because it reads mTipoDesconto and
    ''' mDescontoCupom for the hint label and copies txtCodigo.Text into mCodigoCupom. A Nothing
    ''' clienteId leaves _clienteId as Nothing.
    ''' </summary>
    Public Sub New(clienteId As String, valorPedido As Double, clienteNovo As Boolean, cupomResgatado As String, tipoDesconto As TipoDesconto, valorDesconto As Double, idCupomResgatado As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If clienteId IsNot Nothing Then _clienteId = clienteId

        _valorPedido = valorPedido
        _clienteNovo = clienteNovo

        If Not String.IsNullOrEmpty(cupomResgatado) Then
            _cupomResgatado = True
            _idCupomResgatado = idCupomResgatado
            mCodigoCupom = cupomResgatado
            txtCodigo.Text = cupomResgatado
            mTipoDesconto = tipoDesconto
            mDescontoCupom = valorDesconto
            AplicarCupom()
        End If

    End Sub

    ''' <summary>
    ''' _cupomResgatado marks a coupon already redeemed on the server, whose removal must be
    ''' reversed there rather than just cleared locally.
    ''' </summary>
    Private _cupomAplicado As Boolean
    Private ReadOnly _clienteId As String
    Private ReadOnly _valorPedido As Double
    Private ReadOnly _clienteNovo As Boolean
    Private _cupomResgatado As Boolean
    Private _idCupomResgatado As String

    ''' <summary>
    ''' The caller reads these after the form closes. mCupomEstornado becomes True only when a
    ''' reversal returns 204 NoContent.
    ''' </summary>
    Public mCupomEstornado As Boolean
    Public mDescontoCupom As Double
    Public mTipoDesconto As TipoDesconto
    Public mCodigoCupom As String

    Private Sub btnAplicarOuRemoverCupom_Click(sender As Object, e As EventArgs) Handles btnAplicarOuRemoverCupom.Click
        AplicarRemoverCupom()
    End Sub

    Private Sub AplicarRemoverCupom()
        If _cupomAplicado Then
            RemoverCupom()
        Else
            If String.IsNullOrEmpty(txtCodigo.Text) Then
                MessageBox.Show("Informe o código do cupom de desconto.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim cupomValido As Boolean = ChecarValidadeDoCupom()

                If cupomValido Then
                    AplicarCupom()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when a token is obtained and the service answers 200. In that case it
    ''' fills mDescontoCupom and mTipoDesconto from data.discount_value and data.discount_type. If
    ''' GetToken fails, it returns False without any message.
    ''' </summary>
    Private Function ChecarValidadeDoCupom() As Boolean
        Dim cur = Cursor.Current

        Cursor.Current = Cursors.WaitCursor

        Dim vendasUtil As New VendasMaisUtil

        If VendasMaisUtil.GetToken() Then
            Dim resultado = VendasMaisUtil.VerificarCupom(txtCodigo.Text, _valorPedido, _clienteNovo, _clienteId)

            Dim resposta As JToken
            ' The body is parsed before the status check so the failure branch can read its
            ' "error" field.
            resposta = JToken.Parse(resultado.Data)

            If resultado.CodeHttp = HttpStatusCode.OK Then
                mDescontoCupom = resposta("data")("discount_value").ToObject(Of Double)()
                mTipoDesconto = Enumeradores.Util.GetEnumByString(Of TipoDesconto)(resposta("data")("discount_type").ToString)
                Return True
            Else
                Cursor.Current = cur

                ' Without an "error" field, a generic invalid-code warning is shown instead of the
                ' service text.
                If resposta("error") Is Nothing Then
                    MessageBox.Show("Atenção! O código do cupom de desconto está inválido. Tente outro código.", "Atenção!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show(resposta("error").ToString(), "Atenção!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End If

        Cursor.Current = cur

        Return False

    End Function

    Private Sub AplicarCupom()
        _cupomAplicado = True

        btnAplicarOuRemoverCupom.Text = "Remover Cupom"
        btnAplicarOuRemoverCupom.BackColor = Color.FromArgb(240, 78, 50)

        imgStatusCupom.Image = My.Resources.congratulations_25_orange

        lblStatusCupom.Text = "O cupom aplicado está válido!"

        ' Example: a percentage discount of 10 is shown as 10 with two decimals followed by "%",
        ' while any other type prefixes "R$ " and has no suffix.
        Dim mostrarPercentual As Boolean = IIf(mTipoDesconto = TipoDesconto.percentage, True, False)

        lblDicaDois.Text = $"O consumidor receberá um desconto de {IIf(mostrarPercentual, "", "R$ ")}{mDescontoCupom.ToString("N2")}{IIf(mostrarPercentual, "%", "")} em seu pedido."

        txtCodigo.Enabled = False

        mCodigoCupom = txtCodigo.Text
    End Sub

    Private Sub RemoverCupom()
        'Se o cupom já foi resgatado, como é o caso da alteração do pedido antes de pagar, precisa desfazer esse resgate
        If _cupomResgatado Then
            Dim vendasUtil As New VendasMaisUtil

            Dim resultado = VendasMaisUtil.EstornarResgateCupom(_idCupomResgatado)

            If Not resultado.CodeHttp = HttpStatusCode.NoContent Then
                Dim resposta As JToken
                resposta = JToken.Parse(resultado.Data)

                If resposta("error") Is Nothing Then
                    MessageBox.Show("Atenção! Não foi possível desfazer o resgate do cupom.", "Atenção!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show(resposta("error").ToString(), "Atenção!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                mCupomEstornado = True
                _cupomResgatado = False
            End If
        End If

        _cupomAplicado = False

        btnAplicarOuRemoverCupom.Text = "Aplicar Cupom"
        btnAplicarOuRemoverCupom.BackColor = Color.FromArgb(79, 167, 98)

        imgStatusCupom.Image = My.Resources.coupon_25_orange

        lblStatusCupom.Text = "Nenhum código de cupom foi aplicado!"
        lblDicaDois.Text = "Insira um código para inserir um desconto nesse pedido."

        txtCodigo.Enabled = True
        txtCodigo.Text = ""

        txtCodigo.Focus()

        ' Clearing these makes the caller see no coupon: an empty code, a zero discount and type
        ' NONE.
        mCodigoCupom = ""
        mDescontoCupom = 0
        mTipoDesconto = TipoDesconto.NONE
    End Sub

    Private Sub Voltar()
        ' Confirmation is asked only for an applied coupon that is not yet redeemed, since closing
        ' would discard it. A redeemed coupon, or no coupon at all, closes at once.
        If _cupomAplicado And _cupomResgatado = False Then
            If Utils.MsgUtils.MsgPergunta("O cupom não foi confirmado. Deseja sair?", True) <> DialogResult.Yes Then
                Exit Sub
            End If
        End If

        Me.Close()
    End Sub

    Private Sub Confirmar()
        If Not _cupomAplicado Then
            MessageBox.Show("Nenhum cupom aplicado!", "Atenção!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' An already redeemed coupon is already on the order, so confirming just closes the
            ' form without setting DialogResult to OK.
            If _cupomAplicado And _cupomResgatado Then
                Voltar()
            Else
                ' On a form shown modally, setting DialogResult closes it and returns OK to the
                ' caller.
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click
        Voltar()
    End Sub

    Private Sub btnAvancar_Click(sender As Object, e As EventArgs) Handles btnAvancar.Click
        Confirmar()
    End Sub

    Private Sub frmVendaMaisCupomDesconto_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        ' Escape acts like the back button and F1 like the advance button.
        If e.KeyCode = Keys.Escape Then
            Voltar()
        End If

        If e.KeyCode = Keys.F1 Then
            Confirmar()
        End If
    End Sub

End Class
