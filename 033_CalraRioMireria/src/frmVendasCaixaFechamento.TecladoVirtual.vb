' Prepares order data for SAT output and drives an on-screen numeric keypad on the payment panel
' of the register-closing form. Before SAT use, the order's customer trade name is cut to 60
' characters, each item takes its CST from its merchandise, and invalid GTIN barcodes are blanked.
' Keypad handlers share the vData buffer with the TextBox held in lastSender: digit, comma and
' backspace keys rewrite the buffer and copy it into the box. Accept, up and down pass the box to
' ProcessarForma and then empty vData, so the next field starts from a fresh buffer.
Option Compare Text

Imports System.Data.SqlServerCe
Imports ACBrLib.Core.MFe
Imports Newtonsoft.Json
Imports SentryTecnologia.Sentry
Imports SentryTecnologia.Sentry.Models
Imports GalbeVan
Imports CalraRio.Manager
Imports CalraRio.Mireria.Connection
Imports CalraRio.Mireria.ControleImpressaoEtiqueta.Impresso.modelos.Entrada
Imports CalraRio.Mireria.DadosRetorno
Imports CalraRio.Mireria.Erros.RegraMireriaException
Imports CalraRio.Mireria.FechamentoCaixasManager
Imports CalraRio.Mireria.LayoutReportSolution
Imports CalraRio.Mireria.ModuloMesas
Imports CalraRio.Mireria.Services
Imports CalraRio.Mireria.TEF
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Util.CodigoBarras
Imports CalraRio.Mireria.Util.Multichannel
Imports System.Data.Common
Imports System.Linq.Expressions
Imports CalraRio.Mireria.API.QueroDelivery
Imports CalraRio.Mireria.API.QuadeRix
Imports CalraRio.Mireria.API.MD
Imports CalraRio.Mireria.API.IFood
Imports CalraRio.Mireria.Util.NFC
Imports CalraRio.Mireria.API.PedeAi
Imports CalraRio.Mireria.Core
Imports CalraRio.Mireria.Util.Validacao
Imports CalraRio.TEF
Imports System.Text.Json
Imports MireriaDevicesPrinter.PrintJson
Imports CalraRio.Mireria.Classes_de_integração
Imports NFeManager.API.v1.Models
Partial Public Class frmVendasCaixaFechamento

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Being a Structure, each assignment of this value copies all of its NFC-e fields rather than
    ''' sharing one instance.
    ''' </summary>
    Public Structure NFCeAutorizacao
        Property NFCe_NRO As Integer
        Property NFCe_ProtocoloInterno As String
        Property NFCe_Serie As String
        Property NFCe_Chave As String
        Property NFCe_Data As String
        Property NFCe_DigestValue As String
        Property NFCe_Recibo As String
        Property NFCe_cStat As String
        Property NFCe_TipoEmissao As Integer
        Property NFCe_MsgErro As String
        Property NFCe_DataHoraContingencia As DateTime
        Property NFCe_MotivoContingencia As String
        Property NFCe_TemIdEstrangeiro As Boolean
        Property NFCe_Documento As String
        Property NFCe_tpAmb As String
        Property NFCe_vNF As Decimal
    End Structure

    Private Sub SAT_ValidarInformacoesPedido(ByRef mPedido As Global.Mireria.DataManager.Modelo.Pedido)
        If (mPedido.Cliente IsNot Nothing) Then

            ' Padding first keeps Substring(0, 60) from throwing on short names. "Loja" is padded
            ' to 60 and trimmed back to "Loja", while a 75-character name keeps its first 60.
            If (Not String.IsNullOrEmpty(mPedido.Cliente.NomeFantasia)) Then mPedido.Cliente.NomeFantasia = mPedido.Cliente.NomeFantasia.PadRight(60, " "c).Substring(0, 60).Trim
        End If

        mPedido.Itens.ForEach(Sub(f)
                                  ' Items without merchandise keep whatever NFCe_CST they already
                                  ' hold.
                                  If (f.Mercadoria IsNot Nothing) Then f.NFCe_CST = f.Mercadoria.CST
                              End Sub)

    End Sub

    Private Sub SAT_ValidarItens(ByRef mPedido As Global.Mireria.DataManager.Modelo.Pedido)
        For Each pedItem In mPedido.Itens
            ' Empty barcodes are left alone. A non-empty code that fails the GTIN check becomes
            ' empty rather than being sent on invalid.
            If (Not String.IsNullOrEmpty(pedItem.CodigoBarras)) AndAlso CodigoBarras.Validador.GTIN(pedItem.CodigoBarras) = False Then pedItem.CodigoBarras = String.Empty
        Next
    End Sub

    Private Sub EventoUpTeclado()
        If (TypeOf lastSender Is TextBox) Then
            ' The typed value is processed before focus leaves, and the buffer is cleared
            ' afterwards so the next box does not inherit these digits. With forward = False,
            ' focus moves to the previous control.
            ProcessarForma(lastSender, Nothing, 0)
            vData = String.Empty
            pnlPagamento.SelectNextControl(lastSender, False, False, False, False)
            Return
        End If
        ' Controls that are not text boxes only move focus, with nothing processed.
        pnlPagamento.SelectNextControl(lastSender, False, False, False, False)
    End Sub

    Private Sub EventoDownTeclado()
        If (TypeOf lastSender Is TextBox) Then
            ProcessarForma(lastSender, Nothing, 0)
            vData = String.Empty
            pnlPagamento.SelectNextControl(lastSender, True, False, False, False)
            Return
        End If
        pnlPagamento.SelectNextControl(lastSender, True, False, False, False)
    End Sub

    Private Sub EventoBackSpaceTeclado()
        If (TypeOf lastSender Is TextBox) Then
            ' An empty buffer stays empty, avoiding Substring(0, -1).
            If (vData.Length = 0) Then
                vData = ""
            Else
                vData = vData.Substring(0, vData.Length - 1)
            End If
            CType(lastSender, TextBox).text = vData
        End If
    End Sub

    Private Sub EventoAcceptTeclado()
        If (TypeOf lastSender Is TextBox) Then
            ProcessarForma(lastSender, Nothing, 0)
            vData = String.Empty
        End If
    End Sub

    Private Sub EventoDecimalTeclado()
        If (TypeOf lastSender Is TextBox) Then
            ' The box's current text, not the buffer, decides whether a comma already exists, so
            ' at most one decimal comma is added.
            If (CType(lastSender, TextBox).Text.Contains(",")) Then Return
            vData &= ","
            CType(lastSender, TextBox).text = vData
        End If
    End Sub

    Private Sub EventoNumericoTeclado(key As KeyEventArgs)
        If (TypeOf lastSender Is TextBox) Then
            ' Zero is ignored when the text is only a leading 0.
            If (key.KeyCode = Keys.D0 And CType(lastSender, TextBox).Text = "0") Then Return
            ' KeyData text for the D5 key is "D5", so the character at index 1 is the digit "5"
            ' appended to the buffer.
            vData &= key.KeyData.ToString.Substring(1, 1)
            CType(lastSender, TextBox).text = vData
        End If
    End Sub
End Class
