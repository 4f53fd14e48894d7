Namespace KDS
Public Class frmKDSAlerta

  Private _efeitoSonoroHabilitado As Boolean
  Public Sub New(Optional textoDoAlerta As String = "", Optional comEfeitoSonoro As Boolean = True)

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    lblTexto.Text = textoDoAlerta
    _efeitoSonoroHabilitado = comEfeitoSonoro

  End Sub

  Private Sub frmKDSAlerta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' Clicks don't bubble up from child controls, so each surface gets its own handler to close.
    AddHandler lblTexto.Click, Sub() CloseFormAlerta()
    AddHandler pnlMain.Click, Sub() CloseFormAlerta()
    AddHandler Me.Click, Sub() CloseFormAlerta()
    AddHandler prgEncerramento.Click, Sub() CloseFormAlerta()

    prgEncerramento.Value = 100

    If _efeitoSonoroHabilitado Then CalraRio.Mireria.KDS.Utils.Util.PlayAudioPedidoNovo()

  End Sub

  Private Sub timerEncerramento_Tick(sender As Object, e As EventArgs) Handles timerEncerramento.Tick
    CloseFormAlerta()
  End Sub

  Private Sub timerSegundos_Tick(sender As Object, e As EventArgs) Handles timerSegundos.Tick
    If prgEncerramento.Value > 0 Then
      ' From 100, minus 10 on each one-second tick reaches 0 at the ten-second close; the guard
      ' keeps Value from dropping below the bar's minimum, which throws.
      prgEncerramento.Value -= 10
    End If
  End Sub

  Private Sub timerEfeitoSonoro_Tick(sender As Object, e As EventArgs) Handles timerEfeitoSonoro.Tick
    If _efeitoSonoroHabilitado Then CalraRio.Mireria.KDS.Utils.Util.PlayAudioPedidoNovo()
  End Sub

  Private Sub CloseFormAlerta()

    'Para o som do terminal
    CalraRio.Mireria.KDS.Utils.Util.StopAudioPedido()

    'Para o sinal da repetição do som do terminal
    timerEfeitoSonoro.Enabled = False

    'Fecha o form de alerta
    Close()

  End Sub

End Class
End Namespace
