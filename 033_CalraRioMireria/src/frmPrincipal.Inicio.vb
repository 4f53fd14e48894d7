Imports CalraRio.Mireria.Util

' The main window's start: its constructor, the fields its designer uses and nobody declared, its
' Load and the handlers whose targets are in the build (Sair, Trocar usuário, the server check of tmrOffLine). The Private subs of
' frmPrincipal.vb that the Load runs (TesteHouveTravamentoVenda, ValidarInformacoesNFCe,
' CertificateCloudUpdate, ValidarCertificado, ConfigurarQueroBonus...) come with that file.
Partial Public Class frmPrincipal

    Private components As System.ComponentModel.IContainer
    Friend WithEvents imgKDS As System.Windows.Forms.PictureBox
    Friend WithEvents btnTrocarCertificadoDigital As System.Windows.Forms.Button
    Friend WithEvents lblCertificadoExpirando As System.Windows.Forms.Label
    Friend WithEvents tbLayDicaOffline2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pbDicaOffline As System.Windows.Forms.PictureBox
    Friend WithEvents lblErroConexao As System.Windows.Forms.Label
    ' Declared in frmPrincipal.vb, which is not in the build yet.
    Friend WithEvents tblLayoutDadosCertificado As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblCertificadoExpirandoDias As System.Windows.Forms.Label

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub frmPrincipal_Load(sender As Object, e As EventArgs) Handles Me.Load
        ExibirUsuarioLogado()
    End Sub

    ''' <summary>
    ''' The version line at the foot of the window names the logged-in user and store.
    ''' </summary>
    Private Sub ExibirUsuarioLogado()
        lbVersao.Text = $"Versão {Informacoes.Versao} - Usuário: {Sessao.VendedorLogado?.Nome} - Loja: {Sessao.EmpresaLogada?.Nome}"
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each tick checks the database server; the OFFLINE label shows while it cannot be reached.
    ''' </summary>
    Private Sub tmrOffLine_Tick(sender As Object, e As EventArgs) Handles tmrOffLine.Tick
        Utils.ConexaoServidorUtils.ConectaComServidor()
    End Sub

    Private Sub btnTrocarUsuario_Click(sender As Object, e As EventArgs) Handles btnTrocarUsuario.Click
        Using login As New frmLogin
            If login.ShowDialog(Me) = DialogResult.OK Then ExibirUsuarioLogado()
        End Using
    End Sub

End Class
