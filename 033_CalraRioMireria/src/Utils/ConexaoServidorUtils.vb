' Tests the default remote connection, records the inverse as the shared offline flag, toggles the
' main form's offline label and returns whether the server is online.
Imports Mireria.Configuracao
Imports Mireria.DataManager

Namespace Utils
    Public NotInheritable Class ConexaoServidorUtils
        Public Shared Function ConectaComServidor() As Boolean
            Dim drive As New Driver.Driver(Of Object)(Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto())
            Dim online As Boolean = drive.TestarServidorOnline
            Informacoes.SistemaOFFLINE = Not online
            Try
                ' Any error from touching the label is swallowed, so the flag and the return value
                ' do not depend on it.
                My.Forms.frmPrincipal.lbOFFLINE.Visible = Not online
            Catch ex As Exception
            End Try
            Return online
        End Function
    End Class
End Namespace
