' Renders a string as a QR code in a picture box beside an amount shown with two decimals, and
' closes on confirmed F4. The public constructor runs the private one first, so controls exist
' before drawing.
Imports System.Windows.Forms
Imports DataManager
Imports ZXing
Imports ZXing.QrCode
Imports ZXing.Common

Public Class frmCarteiraDigitalQrCode
    Private Sub New()
        InitializeComponent()
    End Sub

    Sub New(strQrCode As String, valor As Decimal)
        Me.New()
        DrawQrCode(strQrCode)
        ' For example, 12.5 shows as "12.50".
        lbValor.Text = valor.ToString("F2")

    End Sub


    Private Sub DrawQrCode(ByVal qrCode As String)
        Dim barcodeWriter As New BarcodeWriter
        Dim encodingOptions As New EncodingOptions
        ' Size comes from pbQrCode, so the code fills the box exactly.
        encodingOptions.Width = pbQrCode.Width
        encodingOptions.Height = pbQrCode.Height
        encodingOptions.Margin = 0
        barcodeWriter.Options = encodingOptions
        barcodeWriter.Format = BarcodeFormat.QR_CODE
        ' Using disposes the writer's bitmap, so a copy is kept for the picture box.
        Using writtenBitmap = barcodeWriter.Write(qrCode)
            Dim QrCodeBitmap As New Bitmap(writtenBitmap)
            pbQrCode.Image = QrCodeBitmap
        End Using

    End Sub

    Private Sub frmCarteiraDigitalQrCode_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        If e.KeyCode = Keys.F4 Then
            Dim answer = MessageBox.Show("Cancelar operação?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If answer = DialogResult.Yes Then
                Me.Close()
            End If
        End If

    End Sub
End Class
