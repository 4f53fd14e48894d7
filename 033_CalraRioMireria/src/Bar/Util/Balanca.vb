' Turns a scanned or typed product code into the code to look up, and keeps in Shared state the
' quantity read from a scale label plus flags for how the code was read. FormatarCodigo must run
' first, because FormatarQuantidade reads the flags and quantity it sets. LimparVariaveis resets
' everything between items. The state is Shared, so every caller sees the last code formatted.
Option Compare Text

Imports Mireria

Namespace Bar.Util
    Public Class Balanca

#Region "Variaveis"

        Public Shared mCodigoDigitado As Boolean
        Public Shared mEtiquetaBalanca As Boolean

#End Region

#Region "Propiedades"

        Public Shared Property QuantidadeBalanca As Decimal

        Public Shared Property PrecoBalanca As Decimal

#End Region

#Region "Métodos Públicos"
        ''' <summary>
        ''' Codes starting with 2 are read as scale labels by length: 14 digits when that mode is
        ''' on, 13 when the scale is on. Other codes come back unchanged. A code starting with 2
        ''' that is longer than 13, and is not taken by the first case, returns String.Empty.
        ''' </summary>
        Public Shared Function FormatarCodigo(ByVal codigo As String, Optional ByVal quantidadeVendida As Decimal = 0) As String

            QuantidadeBalanca = 0

            If codigo.Substring(0, 1) = "2" And codigo.Length = 14 And Configuracao.MireriaConfig.Vendas_UsarCodigo14Digitos Then

                mEtiquetaBalanca = True
                mCodigoDigitado = True
                ' Example: 20012340015000 gives product 001234, returned as 1234 because CInt
                ' drops the leading zeros, and a quantity of 001500 / 1000 = 1.5.
                QuantidadeBalanca = CDec(codigo.Substring(7, 6)) / 1000

                Return CInt(codigo.Substring(1, 6))

            ElseIf Not codigo.Substring(0, 1) = "2" Or Not Configuracao.MireriaConfig.Vendas_UsarBalanca _
                        Or (Len(codigo) < 13 And codigo.Substring(0, 1) = "2") Then

                mEtiquetaBalanca = False
                mCodigoDigitado = True
                QuantidadeBalanca = quantidadeVendida
                Return codigo

            ElseIf codigo.Substring(0, 1) = "2" And Configuracao.MireriaConfig.Vendas_UsarBalanca _
                    And codigo.Length = 13 Then

                mEtiquetaBalanca = True
                mCodigoDigitado = False

                If Configuracao.MireriaConfig.Vendas_TamanhoCodigoBalanca = 4 Then
                    ' Digits 8 to 12, just before the check digit, hold the quantity: 01500 is 1.5
                    ' for KG labels and 15 otherwise. The product code is digits 2 to 5 here, 2 to
                    ' 6 for size 5, and 2 to 7 for any other size.
                    QuantidadeBalanca = Right(Left(codigo, 12), 5) / IIf(Configuracao.MireriaConfig.Vendas_TipoEtiquetaBalanca = Configuracao.Modelos.Tipos.TipoEtiquetaBalanca.KG, 1000, 100)

                    Return CStr(CInt(Right(Left(codigo, 5), 4)))

                ElseIf Configuracao.MireriaConfig.Vendas_TamanhoCodigoBalanca = 5 Then
                    QuantidadeBalanca = Right(Left(codigo, 12), 5) / IIf(Configuracao.MireriaConfig.Vendas_TipoEtiquetaBalanca = Configuracao.Modelos.Tipos.TipoEtiquetaBalanca.KG, 1000, 100)

                    Return CStr(CInt(Right(Left(codigo, 6), 5)))

                Else
                    QuantidadeBalanca = Right(Left(codigo, 12), 5) / IIf(Configuracao.MireriaConfig.Vendas_TipoEtiquetaBalanca = Configuracao.Modelos.Tipos.TipoEtiquetaBalanca.KG, 1000, 100)

                    Return CStr(CInt(Right(Left(codigo, 7), 6)))

                End If
            End If


            Return String.Empty
        End Function

        ''' <summary>
        ''' Typed and 14-digit codes keep their quantity. A 13-digit VALOR label holds a price
        ''' total, so it is divided by the unit price: 12.50 at 25.00 gives 0.5. preco must not be
        ''' zero on that path.
        ''' </summary>
        Public Shared Function FormatarQuantidade(ByVal preco As Decimal) As Decimal
            If mCodigoDigitado Then
                Return QuantidadeBalanca
            End If

            If Configuracao.MireriaConfig.Vendas_TipoEtiquetaBalanca = Configuracao.Modelos.Tipos.TipoEtiquetaBalanca.VALOR Then
                Dim quantidadeCalc = QuantidadeBalanca / preco
                quantidadeCalc = Math.Round(quantidadeCalc, 3)
                Return quantidadeCalc
            Else
                Return QuantidadeBalanca
            End If
        End Function

        Public Shared Sub LimparVariaveis()
            mEtiquetaBalanca = False
            mCodigoDigitado = False
            QuantidadeBalanca = 0
            PrecoBalanca = 0
        End Sub

#End Region

    End Class
End Namespace
