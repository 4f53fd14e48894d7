Namespace Utils
    ''' <summary>
    ''' The program's message boxes: errors, warnings, information and yes/no questions, under the
    ''' "Aviso" caption the screens use.
    ''' </summary>
    Public NotInheritable Class MsgUtils

        Private Const TITULO As String = "Aviso"

        ''' <summary>Logs the error and shows its message.</summary>
        Public Shared Function MsgErro(ex As Exception) As DialogResult
            LogException.Main(ex)
            Return MessageBox.Show(ex.Message, TITULO, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Function

        Public Shared Function MsgErro(texto As String, Optional botoes As MessageBoxButtons = MessageBoxButtons.OK, Optional icone As MessageBoxIcon = MessageBoxIcon.Error) As DialogResult
            Return MessageBox.Show(texto, TITULO, botoes, icone)
        End Function

        Public Shared Function MsgErro(texto As String, botoes As MessageBoxButtons, botaoPadrao As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(texto, TITULO, botoes, MessageBoxIcon.Error, botaoPadrao)
        End Function

        Public Shared Sub MsgAviso(texto As String)
            MessageBox.Show(texto, TITULO, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Sub

        Public Shared Sub MsgInfo(texto As String, Optional dono As IWin32Window = Nothing)
            MessageBox.Show(dono, texto, TITULO, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        ''' <summary>A yes/no question; simPadrao leaves "Yes" as the default button, else "No".</summary>
        Public Shared Function MsgPergunta(texto As String, Optional simPadrao As Boolean = True) As DialogResult
            Return MessageBox.Show(texto, TITULO, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                   If(simPadrao, MessageBoxDefaultButton.Button1, MessageBoxDefaultButton.Button2))
        End Function

    End Class
End Namespace
