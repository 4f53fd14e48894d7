Imports System.ComponentModel
Public Class Program

#Region "Declaração de Variáveis"
    ''' <summary>
    ''' A new value is made at each process start, so each run gets its own session id.
    ''' </summary>
    Public Shared AzureInsightsSessao As String = Guid.NewGuid().ToString
#End Region

#Region "DEBUG"
    Public Shared ReadOnly Property DebugFast As Boolean
        Get
            Dim condition As Boolean = False
            Return condition
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Set by RetornoAtivacao when the licence check tells to block the program.
    ''' </summary>
    Public Shared Property AplicacaoBloqueada As Boolean
    Private Shared mLicencaVerificada As Boolean

    <STAThread>
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        ' Read before anything touches the settings, which makes the file.
        Dim semConfiguracao As Boolean = PrimeiroUsoPendente()
        My.Application.IniciarAplicacao(Environment.GetCommandLineArgs().Skip(1).ToArray())
        Try
            Using splash As New frmSplashWorker
                splash.Show()
                Application.DoEvents()
                AddHandler AtivacaoBackgroundWorker.GetInstancia().RetornoAtivacao, AddressOf RetornoAtivacao
                AtivacaoBackgroundWorker.GetInstancia().Iniciar()
                Do Until mLicencaVerificada
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Loop
            End Using
            If AplicacaoBloqueada Then
                MessageBox.Show("A licença de uso deste sistema não foi liberada. O sistema será encerrado.", My.Settings.MSG_TituloAviso, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return
            End If

            If semConfiguracao Then ConfigurarPrimeiroUso()

            Using login As New frmLogin
                If login.ShowDialog() <> DialogResult.OK Then Return
            End Using
            Application.Run(My.Forms.frmPrincipal)
        Catch ex As Exception
            My.Application.InformarExcecaoNaoTratada(ex)
            Throw
        Finally
            My.Application.FinalizarAplicacao()
        End Try
    End Sub

    ''' <summary>
    ''' The licence worker's answer: when it tells to block, every window of the program is closed
    ''' and the start stops (Main tells the user).
    ''' </summary>
    Public Shared Sub RetornoAtivacao(bloquearAplicacao As Boolean)
        If bloquearAplicacao Then
            AplicacaoBloqueada = True
            For Each formulario As Form In Application.OpenForms.Cast(Of Form).ToList()
                formulario.Close()
            Next
        End If
        mLicencaVerificada = True
    End Sub

    ''' <summary>
    ''' Beside the settings file while the first-run setup has set nothing (dismissed, or its import
    ''' or clone not done): the file the start writes then holds only the defaults.
    ''' </summary>
    Private Shared ReadOnly Property ArquivoPrimeiroUsoPendente As String
        Get
            Return ProvedorConfiguracao.PATH & ".primeiro-uso"
        End Get
    End Property

    ''' <summary>The start offers the first-run setup: no settings file yet, or a setup that set nothing.</summary>
    Public Shared Function PrimeiroUsoPendente() As Boolean
        Return Not IO.File.Exists(ProvedorConfiguracao.PATH) OrElse IO.File.Exists(ArquivoPrimeiroUsoPendente)
    End Function

    ''' <summary>
    ''' First start of a terminal with no settings file: frmConfiguracaoInicial offers to clone the
    ''' configuration of another terminal kept on the server, or to import a settings file.
    ''' </summary>
    Public Shared Sub ConfigurarPrimeiroUso()
        Dim lista As List(Of Global.Mireria.DataManager.Modelo.ECFConfig) = Nothing
        Try
            lista = New Global.Mireria.DataManager.Controle.ControleECFConfig(Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto).BuscarTodos().Where(Function(c) Not c.Desativar).ToList()
        Catch ex As Exception
            ' Without the server only the import of a settings file is offered.
            LogException.Main(ex, "", False)
        End Try
        Using frm As New frmConfiguracaoInicial(lista)
            If frm.ShowDialog() <> DialogResult.OK Then
                IO.File.WriteAllText(ArquivoPrimeiroUsoPendente, String.Empty)
            Else
                IO.File.Delete(ArquivoPrimeiroUsoPendente)
            End If
        End Using
    End Sub
End Class
