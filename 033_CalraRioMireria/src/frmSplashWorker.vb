''' <summary>
''' Splash form that prepares the application on load. It subscribes to the cache updater's start,
''' progress and finish events, then runs the cache and tables database updaters, checks the
''' required XMLs and applies the connection string, back-office config and culture. The event
''' handlers show a progress bar and label during the cache update. They route every control change
''' through InvokeAction so it also works when an event comes from another thread. Any exception
''' stops the remaining steps and is logged and shown.
''' </summary>
Public Class frmSplashWorker


    ''' <summary>
    ''' Minimum, then Maximum, then Value are set in that order so Value is checked against the new
    ''' range; atual must be from 1 to total, e.g. atual 3 and total 10 fills three tenths.
    ''' </summary>
    Private Sub AtualizarStatusProgress(atual As Integer, total As Integer, modelo As String)
        InvokeAction(pbrStatusAtualizacaoCache, Sub()
                                                    pbrStatusAtualizacaoCache.Minimum = 1
                                                End Sub)
        InvokeAction(pbrStatusAtualizacaoCache, Sub()
                                                    pbrStatusAtualizacaoCache.Maximum = total
                                                End Sub)
        InvokeAction(pbrStatusAtualizacaoCache, Sub()
                                                    pbrStatusAtualizacaoCache.Value = atual
                                                End Sub)
        InvokeAction(lbStatus, Sub()
                                   lbStatus.Text = $"Atualizando tabela {modelo}"
                               End Sub)
        ' Load calls the updaters synchronously, so the message loop can't paint; Refresh forces
        ' the new values onto the screen.
        InvokeAction(Me, Sub()
                             Me.Refresh()
                         End Sub)
    End Sub
    Private Sub MostrarProgressBar()
        InvokeAction(pbrStatusAtualizacaoCache, Sub()
                                                    pbrStatusAtualizacaoCache.Visible = True
                                                End Sub)
        InvokeAction(lbStatus, Sub()
                                   lbStatus.Visible = True
                               End Sub)
        InvokeAction(lbStatus, Sub()
                                   lbStatus.Text = "Ininicando atualização do cache"
                               End Sub)
    End Sub

    ''' <summary>
    ''' Hides the bar and label whatever the flag is.
    ''' </summary>
    Private Sub FinalizarAtualizacao(atualizado As Boolean)
        InvokeAction(pbrStatusAtualizacaoCache, Sub()
                                                    pbrStatusAtualizacaoCache.Visible = False
                                                End Sub)
        InvokeAction(lbStatus, Sub()
                                   lbStatus.Visible = False
                               End Sub)
    End Sub

    ''' <summary>
    ''' Runs the action directly on the control's own thread; otherwise Invoke marshals it there and
    ''' blocks the caller until it finishes.
    ''' </summary>
    Private Sub InvokeAction(sync As System.ComponentModel.ISynchronizeInvoke, action As Action)
        If (Not sync.InvokeRequired) Then
            action.Invoke()
        Else

            ' The Action takes no parameters, so the argument array is empty.
            Dim args As Object() = New Object(-1) {}
            sync.Invoke(action, args)
        End If
    End Sub
    Private Sub frmSplashWorker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Handlers are attached before AtualizarBanco so its start and progress events reach
            ' this form.
            AddHandler Utils.Inicializar.AtualizacaoBancoDados.Cache.Wrapper.IniciadaAtualizacaoCache, AddressOf MostrarProgressBar
            AddHandler Utils.Inicializar.AtualizacaoBancoDados.Cache.Wrapper.FinalizadaAtualizacaoCache, AddressOf FinalizarAtualizacao
            AddHandler Utils.Inicializar.AtualizacaoBancoDados.Cache.Wrapper.ProgressAtualizacaoCache, AddressOf AtualizarStatusProgress
            Utils.Inicializar.AtualizacaoBancoDados.Cache.Wrapper.AtualizarBanco()
            ' The tables' database: its updater also sets the restaurant models' version gate.
            Utils.Inicializar.AtualizacaoBancoDados.Mesas.Wrapper.AtualizarBanco()
            XmlHelper.ValidarIntegridadeXMLsNecessarios(True)

            ' Copies the configured connection string into the MIRERIAConnectionString setting so
            ' code reading that setting uses it.
            My.Settings("MIRERIAConnectionString") = Global.Mireria.Configuracao.MireriaConfig.ConnectionString
            ' The back-office profile stored in BRIVEVO_Config (frmConfigBriveVo) is the one 004's controllers use.
            CalraRio.ApiManager.Controller.ControllerBase.SetConfig(CalraRio.ApiManager.Controller.ConfigBriveVoController.GetConfig().FirstOrDefault())
            If Global.Mireria.Configuracao.MireriaConfig.HabilitarPAFECF Then
                Util.PAFCore.GetInstancia().GerarMD5()
            End If
            ' Only the UI thread gets pt-BR, and only after every earlier step has succeeded.
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("pt-BR")
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("pt-BR")

        Catch ex As Exception
            ' A failure in any step skips the rest, such as the culture setup.
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

End Class
