Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Mireria.DataManager.ModeloTEF

Namespace Util.Backup
    ''' <summary>
    ''' Keeps the transactions a session starts until they are confirmed or undone, so that the
    ''' ones left open (the program stopped halfway) are found again as pending. One file per
    ''' transaction in Pasta, named by its Identificacao.
    ''' </summary>
    Public Class BackupWrapper
        Public Shared Property Pasta As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TEFBackup")

        Private Shared Function Arquivo(mTransacao As TransacaoTD) As String
            Return Path.Combine(Pasta, $"{mTransacao.Identificacao}.bak")
        End Function

        Public Shared Sub SalvarOperacao(mTransacao As TransacaoTD)
            Directory.CreateDirectory(Pasta)
            Using mArquivo = File.Create(Arquivo(mTransacao))
                Dim mFormatter As New BinaryFormatter
                mFormatter.Serialize(mArquivo, mTransacao)
            End Using
        End Sub

        Public Shared Sub RemoverOperacao(mTransacao As TransacaoTD)
            If File.Exists(Arquivo(mTransacao)) Then File.Delete(Arquivo(mTransacao))
        End Sub

        ''' <summary>The saved transactions not yet confirmed.</summary>
        Public Shared Function GetOperacoesPendentes() As List(Of TransacaoTD)
            Dim mLista As New List(Of TransacaoTD)
            If Not Directory.Exists(Pasta) Then Return mLista
            For Each mNome In Directory.GetFiles(Pasta, "*.bak")
                Using mArquivo = File.OpenRead(mNome)
                    Dim mTransacao = CType(New BinaryFormatter().Deserialize(mArquivo), TransacaoTD)
                    If Not mTransacao.Confirmada Then mLista.Add(mTransacao)
                End Using
            Next
            Return mLista
        End Function
    End Class
End Namespace
