Imports System.Globalization
Imports System.Threading

Namespace Util
    ''' <summary>
    ''' Field helpers of the intpos.001 exchange (TEF discado): identification, amounts in cents and
    ''' the multi-line fields ("029-001", "029-002"…). Members are reached as Util.X from the client
    ''' operations.
    ''' </summary>
    Public Module IntPos

        Private mUltimaIdentificacao As Long = Long.Parse(DateTime.Now.ToString("MMddHHmmss"))

        ''' <summary>A new request identification (field 001-000), never repeated within the process.</summary>
        Public Function GerarIdentificacao() As Long
            Return Interlocked.Increment(mUltimaIdentificacao)
        End Function

        ''' <summary>"000000001234" (cents) becomes 12.34.</summary>
        Public Function GetValorDecimal(valor As String) As Decimal
            If String.IsNullOrWhiteSpace(valor) Then Return 0D
            Return Decimal.Parse(valor.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture) / 100D
        End Function

        Public Function GetValorInteiro(valor As String) As Integer
            If String.IsNullOrWhiteSpace(valor) Then Return 0
            Return Integer.Parse(valor.Trim(), CultureInfo.InvariantCulture)
        End Function

        ''' <summary>12.34 becomes "000000001234", the amount field as OperacaoCRT sends it.</summary>
        Public Function GetValorStringFormatado(valor As Decimal) As String
            Return (valor * 100).ToString("000000000000", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The values of the fields "prefixo-NNN" in the order of NNN, with the quotes around receipt
        ''' lines taken off. Empty when the reply has none.
        ''' </summary>
        Public Function GetLista(prefixo As String, intPos As Dictionary(Of String, String)) As ArrayList
            Dim mLista As New ArrayList
            For Each mCampo In intPos.Where(Function(c) c.Key.StartsWith(prefixo & "-")).OrderBy(Function(c) c.Key, StringComparer.Ordinal)
                Dim mValor = mCampo.Value
                If mValor.Length >= 2 AndAlso mValor.StartsWith("""") AndAlso mValor.EndsWith("""") Then
                    mValor = mValor.Substring(1, mValor.Length - 2)
                End If
                mLista.Add(mValor)
            Next
            Return mLista
        End Function

    End Module
End Namespace
