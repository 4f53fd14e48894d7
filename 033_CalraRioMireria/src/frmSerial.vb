' Lets the user type a serial in a dialog; confirming with non-empty text wraps it in a new
' Serial, stores it in SerialLocalizada and closes with OK, while cancelling closes with Cancel.
Imports Mireria.DataManager.Modelo

Public Class frmSerial
    Public Property SerialLocalizada As Global.Mireria.DataManager.Modelo.Serial

#Region "METODOS"
    Private Function LocalizarSerial(serial As String) As Global.Mireria.DataManager.Modelo.Serial
        Dim serialEncontrada As New Global.Mireria.DataManager.Modelo.Serial
        serialEncontrada.Serial = serial

        Return serialEncontrada
    End Function

    Private Sub PopularResultado(serial As Global.Mireria.DataManager.Modelo.Serial)
        Me.SerialLocalizada = serial
    End Sub
#End Region

#Region "EVENTOS"

    Private Sub btnConfimar_Click(sender As Object, e As EventArgs) Handles btnConfimar.Click
        Dim serialPesquisada = txtSerial.Text

        ' Empty text leaves DialogResult unset, so the dialog stays open.
        If String.IsNullOrEmpty(serialPesquisada) Then Return

        PopularResultado(LocalizarSerial(serialPesquisada))
        ' Setting DialogResult closes a modal dialog, so no Close call is needed here.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region
End Class
