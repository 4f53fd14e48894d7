' Builds a QR code holding the database connection settings for the electronic order pad, and
' shows it in the picture box when the form loads. Values from MireriaConfig become a
' "{pdvcomanda}" prefix followed by pipe-separated key=value pairs. ZXing encodes that text at the
' picture box's size.
Imports Mireria.Configuracao
Imports ZXing
Imports ZXing.Common

Public Class frmConfigQrCodeComanda

    Private Function GerarImagemQrCode() As Bitmap
        Try
            Dim bancoMysql As String = MireriaConfig.Mobilidade_ServidorDatabase
            Dim servidorMysql As String = ValidarEnderecoServidor(MireriaConfig.Mobilidade_Servidor)

            ' The port defaults to 3306 and is replaced by whatever follows the colon, so
            ' "servidor:3307" gives host "servidor" and port "3307".
            Dim portaMysql As String = 3306
            If (MireriaConfig.Mobilidade_Servidor.Split(CChar(":")).Count > 1) Then
                portaMysql = MireriaConfig.Mobilidade_Servidor.Split(CChar(":"))(1)
            End If

            Dim usuarioMysql As String = MireriaConfig.Mobilidade_ServidorUsuario
            Dim senhaMysql As String = MireriaConfig.Mobilidade_ServidorSenha

            Dim configuracao As String = "{pdvcomanda}"
            configuracao += $"servidorendereco={servidorMysql}|servidorporta={portaMysql}|servidorusuario={usuarioMysql}|servidorsenha={senhaMysql}|servidorbanco={bancoMysql}"

            Dim barcodeWriter = New BarcodeWriter()
            Dim encodingOptions = New EncodingOptions
            encodingOptions.Width = pbConfiguracaoComanda.Width
            encodingOptions.Height = pbConfiguracaoComanda.Height
            ' A zero margin drops the quiet zone, so the code fills the box.
            encodingOptions.Margin = 0
            barcodeWriter.Options = encodingOptions
            barcodeWriter.Format = BarcodeFormat.QR_CODE

            ' Copying into a new Bitmap keeps the returned image valid after ZXing's bitmap is
            ' disposed.
            Using imagemQrCode = barcodeWriter.Write(configuracao)
                Return New Bitmap(imagemQrCode)
            End Using
        Catch ex As Exception
            ' After the message, the function returns Nothing, so the picture box is left without
            ' an image.
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, "Não foi possível gerar o qr code de configuração para a comanda eletrônica, favor verificar informações preenchidas.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    ''' <summary>The host alone: the port after the colon goes in servidorporta.</summary>
    Private Function ValidarEnderecoServidor(endereco As String) As String
        Return endereco.Split(CChar(":"))(0)
    End Function

    Private Sub frmConfigQrCodeComanda_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        pbConfiguracaoComanda.Image = GerarImagemQrCode()
    End Sub

End Class
