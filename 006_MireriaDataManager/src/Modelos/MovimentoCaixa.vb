' Serializable record of one cash movement, with public fields that the constructor fills and
' Clone copies.
Namespace Modelos
    <Serializable>
    Public Class MovimentoCaixa
        Implements ICloneable

        Public Valor As Decimal
        Public FormaPagamento As String
        Public Empresa As String
        Public Descricao As String
        Public Data As Date
        Public Tipo As Modelo.Enum.TipoMovimento

        ''' <summary>
        ''' Informações sobre um movimento no caixa
        ''' </summary>
        ''' <param name="tipo">se é entrada ou saída de dinheiro</param>
        Public Sub New(data As Date,
                       forma As String,
                       empresa As String,
                       descricao As String,
                       tipo As Modelo.Enum.TipoMovimento,
                       valor As Decimal)

            ' The parameter order (data first, valor last) differs from the field order, so
            ' positional calls must follow the signature.
            Me.Valor = valor
            Me.FormaPagamento = forma
            Me.Empresa = empresa
            Me.Descricao = descricao
            Me.Data = data
            Me.Tipo = tipo

        End Sub

        ''' <summary>
        ''' Shallow copy: the Decimal and Date values are copied, while the strings are shared,
        ''' which is harmless because .NET strings are immutable.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone
        End Function

    End Class
End Namespace
