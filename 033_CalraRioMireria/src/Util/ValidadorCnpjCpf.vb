Option Compare Text

Imports CustomExtensions
Imports System.Runtime.CompilerServices

Namespace Util
Public NotInheritable Class ValidadorCnpjCpf

    ''' <summary>
    ''' Returns True only when the last two digits equal the two check digits recomputed from the
    ''' first twelve; punctuation is tolerated.
    ''' </summary>
    Public Shared Function CNPJ(ByVal CGC As String) As Boolean
        If CGC Is Nothing Then
            Return False
        End If

        If CGC = String.Empty Then
            Return False
        End If

        If Not String.IsNullOrEmpty(CGC) Then
            ' Rejects input made of one repeated character before punctuation is stripped;
            ' formatted input is caught by the count check below.
            If String.IsNullOrEmpty(CGC.Replace(CGC.Substring(0, 1), String.Empty)) Then
                Return False
            End If
        End If

        ' Strips the usual mask, so "12.345.678/0001-95" becomes 14 digits.
        CGC = CGC.Replace(".", String.Empty)
        CGC = CGC.Replace("/", String.Empty)
        CGC = CGC.Replace("-", String.Empty)

        If Not IsNumeric(CGC) OrElse CGC.Length <> 14 Then
            Return False
        End If

        If CGC.Count(Function(x) x.ToString() = CGC.Substring(0, 1)) = 14 Then
            Return False
        End If

        Dim Cgc_str As String
        Dim Dv As String
        Dim dvconf As String

        Dim fato1 As Long = 0
        Dim fato2 As Long = 0
        Dim total As Long = 0
        Dim iTotal As Double
        Dim Dv1 As Integer
        Dim r1 As Integer = 0
        Dim i1 As Integer = 0

        Dim Dv2 As Integer
        Dim r2 As Integer = 0
        Dim i2 As Integer = 0
        Dim cgc_parte As String

        'Recupera os ultimos dois caracteres do cnpj(Dv)
        Dv = Right(CGC, 2)
        'Recupera os 8 primeirs dígitos
        cgc_parte = Left(CGC, 8)
        'Recupera os 4 caracteres anterioes aos DV do cnpj
        dvconf = Right(CGC, 6)
        ' Digits 9 to 12; together with digits 5 to 8 they get weights 2 to 9 counted from the
        ' right.
        dvconf = Left(dvconf, 4)
        'Monta a parte significativa do cnpj
        cgc_parte = Right(cgc_parte, 4) + dvconf

        'Pesos de 2 a 9
        For i1 = 2 To 9
            'Pega os digitos da posicao i1
            dvconf = Right(cgc_parte, i1 - 1)
            ' Relies on implicit conversion of the one-character string to Integer.
            r1 = Left(dvconf, 1)
            'Multiplica esse digito por i1
            i2 = r1 * i1
            fato1 = fato1 + i2
        Next i1

        'montando o peso
        cgc_parte = Left(CGC, 4)
        'pesos de 2 a 5
        For i1 = 2 To 5
            'pega os digitos da posicao i1
            dvconf = Right(cgc_parte, i1 - 1)
            r1 = Left(dvconf, 1)
            'multiplica esse digito por i1
            i2 = r1 * i1
            fato2 = fato2 + i2
        Next

        total = fato1 + fato2

        ' Remainder of the sum by 11, e.g. total 123 gives 123 - 121 = 2.
        iTotal = total / 11
        fato1 = Int(iTotal) * 11
        Dv1 = total - fato1

        ' Remainder 0 or 1 gives digit 0, otherwise 11 minus it, so remainder 2 gives 9; the
        ' result is always one digit.
        If Dv1 = 0 Or Dv1 = 1 Then
            Dv1 = 0
        Else
            Dv1 = 11 - Dv1

        End If

        ' The second digit reuses these accumulators, so they must start from zero again.
        fato1 = 0
        fato2 = 0
        total = 0
        r1 = 0
        i1 = 0
        r2 = 0
        i2 = 0

        'Recupera os 8 primeirs dígitos

        cgc_parte = Left(CGC, 8)

        'Recupera os 4 caracteres anterioes aos DV do cnpj

        dvconf = Right(CGC, 6)
        dvconf = Left(dvconf, 4)

        'Monta a parte significativa do cnpj + DV
        'Pesos de 2 a 9 

        cgc_parte = Right(cgc_parte, 3) & dvconf & Dv1


        For i1 = 2 To 9

            'Pega os digitos da posicao i1

            dvconf = Right(cgc_parte, i1 - 1)
            r1 = Left(dvconf, 1)
            'Multiplica esse digito por i1

            i2 = r1 * i1

            fato1 = fato1 + i2

        Next

        'montando o peso

        cgc_parte = Left(CGC, 5)

        'pesos de 2 a 6


        For i1 = 2 To 6

            'pega os digitos da posicao i1
            dvconf = Right(cgc_parte, i1 - 1)
            r1 = Left(dvconf, 1)
            'multiplica esse digito por i1

            i2 = r1 * i1

            fato2 = fato2 + i2

        Next

        total = fato1 + fato2

        iTotal = total / 11
        fato1 = Int(iTotal) * 11
        Dv2 = total - fato1

        If Dv2 = 0 Or Dv2 = 1 Then
            Dv2 = 0
        Else
            Dv2 = 11 - Dv2

        End If


        Dim dac As String

        ' Concatenates the two single digits into a two-character string to compare with the
        ' input's last two characters.
        dac = Dv1 & Dv2


        'verificação de confimação dos digitos

        dvconf = dac

        'Se retornar True, é um cnpj válido

        If dvconf = Dv Then

            Return True

        End If

        Return False
    End Function

    Public Shared Function CPF(ByVal CPFs As String) As Boolean
        ' A null or empty string skips the cleanup and is rejected just below.
        If CPFs <> Nothing Then
            CPFs = CPFs.GetApenasNumeros()
        End If

        If String.IsNullOrEmpty(CPFs) Then
            Return False
        End If
        If Not CPFs.Length = 11 Then
            Return False
        End If

        If Not IsNumeric(CPFs) Then
            Return True
        End If

        If Not String.IsNullOrEmpty(CPFs) Then
            ' Repeated digits would otherwise pass: 11111111111 gives sums 54 and 65, both
            ' remainder 10, so check digits 1 and 1.
            If String.IsNullOrEmpty(CPFs.Replace(CPFs.Substring(0, 1), String.Empty)) Then
                Return False
            End If
        End If

        Dim cpf_str As String
        Dim dv As String
        Dim dvconf As String

        Dim fato1 As Long = 0
        Dim total As Integer
        Dim iTotal As Double
        Dim i1 As Integer
        Dim r1 As Integer = 0

        Dim i2 As Integer = 0
        Dim fato2 As Long
        Dim dac As String
        Dim dac1 As Integer
        Dim dac2 As Integer
        Dim cpf_parte As String

        cpf_parte = Left(CPFs, 9)
        dv = Right(CPFs, 2)

        ' The first nine digits get weights 2 to 10 from the right, so the first digit weighs 10.
        For i1 = 2 To 10
            dvconf = Right(cpf_parte, i1 - 1)
            r1 = Left(dvconf, 1)
            i2 = r1 * i1
            fato1 = fato1 + i2
        Next i1

        iTotal = fato1 / 11
        fato2 = CType(Int(iTotal) * 11, Long)
        total = CType((fato1 - fato2), Integer)

        If total = 0 Or total = 1 Then
            dac1 = 0
        Else
            dac1 = 11 - total
        End If

        ' The second pass runs over ten digits, including the first check digit, with weights 2 to
        ' 11.
        cpf_parte = cpf_parte & dac1
        fato1 = 0
        r1 = 0
        i2 = 0

        For i1 = 2 To 11
            dvconf = Right(cpf_parte, i1 - 1)
            r1 = Left(dvconf, 1)
            i2 = r1 * i1
            fato1 = fato1 + i2

        Next i1
        iTotal = fato1 / 11
        fato2 = CType(Int(iTotal) * 11, Long)

        total = CType((fato1 - fato2), Integer)

        If total = 0 Or total = 1 Then
            dac2 = 0
        Else
            dac2 = 11 - total
        End If

        dac = CType(dac1, String) & CType(dac2, String)
        dvconf = dac

        If dvconf = dv Then
            Return True
        End If

        Return False
    End Function

End Class
End Namespace
