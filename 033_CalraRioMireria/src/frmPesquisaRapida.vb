Imports Mireria.Configuracao
Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

''' <summary>
''' The sale's quick price look-up (F1): the code typed (by the search kind the settings choose)
''' shows the product and its price in the sale's price table; Enter on the quantity answers OK
''' with IDMercadoria and QuantidadeMercadoria, which the sale then sells.
''' </summary>
Public Class frmPesquisaRapida
    Inherits Form

    Public WithEvents txtCodigo As New TextBox With {.Location = New Point(12, 30), .Width = 200}
    Public WithEvents txtQuantidade As New TextBox With {.Location = New Point(220, 30), .Width = 80, .Text = "1"}
    Public ReadOnly lbDescricao As New Label With {.Location = New Point(12, 62), .Size = New Size(290, 20)}
    Public ReadOnly lbPreco As New Label With {.Location = New Point(12, 86), .Size = New Size(290, 20), .Font = New Font("Tahoma", 12.0!, FontStyle.Bold)}
    Public ReadOnly lbMensagem As New Label With {.Location = New Point(12, 112), .Size = New Size(290, 20), .ForeColor = Color.Red}

    Private ReadOnly mPerfilPreco As Preco
    Private mMercadoria As Mercadoria

    Public Sub New(perfilPreco As Preco)
        mPerfilPreco = perfilPreco
        Text = "Consulta Rápida"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        KeyPreview = True
        ClientSize = New Size(314, 140)
        Controls.Add(New Label With {.Text = "Código", .Location = New Point(12, 12), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Quantidade", .Location = New Point(220, 12), .AutoSize = True})
        Controls.AddRange({txtCodigo, txtQuantidade, lbDescricao, lbPreco, lbMensagem})
    End Sub

    ''' <summary>The product found (its ID, as the sale's code box takes it after a search).</summary>
    Public ReadOnly Property IDMercadoria As String
        Get
            Return If(mMercadoria Is Nothing, String.Empty, CStr(mMercadoria.ID))
        End Get
    End Property

    Public ReadOnly Property QuantidadeMercadoria As Decimal
        Get
            Dim quantidade As Decimal
            If Not Decimal.TryParse(txtQuantidade.Text, quantidade) Then quantidade = 1
            Return quantidade
        End Get
    End Property

    ''' <summary>Clears the look-up for the next use; msg, when given, is shown in its place.</summary>
    Public Sub Reset(msg As String)
        mMercadoria = Nothing
        txtCodigo.Text = String.Empty
        txtQuantidade.Text = "1"
        lbDescricao.Text = String.Empty
        lbPreco.Text = String.Empty
        lbMensagem.Text = If(msg, String.Empty)
        ActiveControl = txtCodigo
    End Sub

    Private Sub Localizar()
        mMercadoria = Nothing
        lbDescricao.Text = String.Empty
        lbPreco.Text = String.Empty
        lbMensagem.Text = String.Empty
        Dim codigo = txtCodigo.Text.Trim()
        If codigo.Length = 0 Then Return

        Dim controle As New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal())
        Dim campo As String
        Dim valor As Object = codigo
        Select Case MireriaConfig.Vendas_TipoPesquisa
            Case TipoPesquisa.CodigoBarras
                campo = "CodigoBarra"
            Case TipoPesquisa.Referencia
                campo = "Referencia"
            Case Else
                campo = "ID"
                Dim id As Integer
                If Not Integer.TryParse(codigo, id) Then
                    lbMensagem.Text = "Mercadoria não foi encontrada."
                    Return
                End If
                valor = id
        End Select
        mMercadoria = controle.BuscarByField(campo, valor).FirstOrDefault()
        If mMercadoria Is Nothing Then
            lbMensagem.Text = "Mercadoria não foi encontrada."
            Return
        End If
        lbDescricao.Text = mMercadoria.Descricao
        Dim valorPreco As Decimal
        Select Case mPerfilPreco
            Case Preco.PrecoA : valorPreco = mMercadoria.PrecoA
            Case Preco.PrecoB : valorPreco = mMercadoria.PrecoB
            Case Preco.PrecoC : valorPreco = mMercadoria.PrecoC
            Case Else : valorPreco = mMercadoria.PrecoVenda
        End Select
        If valorPreco = 0 Then valorPreco = mMercadoria.PrecoVenda
        lbPreco.Text = String.Format("R$ {0:N2}", valorPreco)
    End Sub

    Private Sub txtCodigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode <> Keys.Enter Then Return
        e.SuppressKeyPress = True
        Localizar()
        If mMercadoria IsNot Nothing Then
            txtQuantidade.Focus()
            txtQuantidade.SelectAll()
        End If
    End Sub

    Private Sub txtQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtQuantidade.KeyDown
        If e.KeyCode <> Keys.Enter Then Return
        e.SuppressKeyPress = True
        If mMercadoria Is Nothing Then
            txtCodigo.Focus()
        ElseIf QuantidadeMercadoria <= 0 Then
            lbMensagem.Text = "Quantidade inválida."
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub txtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQuantidade.KeyPress
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, txtQuantidade.Text)
    End Sub

    Private Sub frmPesquisaRapida_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then DialogResult = DialogResult.Cancel
    End Sub

End Class
