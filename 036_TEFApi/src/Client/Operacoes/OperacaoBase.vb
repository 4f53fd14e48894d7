' Shared base for TEF operations: it keeps the caller's key/value dictionary in mIntPos and
' returns it from GetIntPos unless overridden. It reads the identification from the "001-000" key.
Imports Mireria.DataManager.ModeloTEF
Imports TEFApi.Client.Tipos

Namespace Client.Operacoes

  <Serializable>
  Public Class OperacaoBase
    Implements IOperacao

    Public Overridable Function GetIntPos() As Dictionary(Of String, String) Implements IOperacao.GetIntPos
      Return mIntPos
    End Function

    Public Overridable ReadOnly Property Identificacao As String
      Get
        ' A dictionary without "001-000" throws KeyNotFoundException rather than returning empty.
        If Not mIntPos Is Nothing Then
          Return mIntPos("001-000")
        Else
          Return String.Empty
        End If
      End Get
    End Property

    Public Property Tipo As Tipos.Operacoes

    Friend mTransacao As TransacaoTD
    Friend Property mIntPos As Dictionary(Of String, String)

    Public Sub New(Optional mOperacao As Dictionary(Of String, String) = Nothing)
      Me.mIntPos = mOperacao
    End Sub

  End Class

End Namespace
