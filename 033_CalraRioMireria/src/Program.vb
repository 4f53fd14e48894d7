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

    <STAThread>
    Public Shared Sub Main()

    End Sub
End Class
