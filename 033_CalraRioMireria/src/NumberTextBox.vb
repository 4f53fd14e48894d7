' A TextBox that lets through only digits, backspace and at most one comma, and in Currency mode
' rewrites its text after every change as a number with CurrencyDigits decimal places. OnKeyPress
' filters keys, OnTextChanged passes each change to the formatter for the current TypeMasked mode,
' and OnLeave fills an empty box with DefaultValue or pads a trailing comma. Setting TypeMasked or
' CurrencyDigits in Currency mode resets the text to "0," plus zeros, which then goes through the
' formatter.
Option Compare Text

Imports System.Text.RegularExpressions
Imports System.ComponentModel

Public Class NumberTextBox
    Inherits TextBox

    ''' <summary>
    ''' Also the floor for CurrencyDigits: the getter returns this whenever the stored value is
    ''' lower.
    ''' </summary>
    Private Const CurrencyDigitsDefault = 2

    Private defaultValueField As String
    Private currencyDigitsFields As Integer
    Private typeMaskedField As TypeMasked_Enum
    Private allowCommaField As Boolean

    Public Enum TypeMasked_Enum
        Number
        Currency
    End Enum

    Public Sub New()
        MyBase.new()
        Me.TextAlign = Me.TextAlign
        MaxLength = 10
        ' This runs while TypeMasked is still Number, so the text is left as it is.
        CurrencyDigits = CurrencyDigitsDefault
    End Sub

    Public Property DefaultValue As String
        Get
            Return defaultValueField
        End Get
        Set(value As String)
            defaultValueField = value
            ' DefaultValue only fills an empty box; existing text is kept.
            If String.IsNullOrEmpty(Text) Then
                Text = DefaultValue
            End If
        End Set
    End Property

    Public Property CurrencyDigits As Integer
        Get
            ' An unset field is 0, which is also below the floor, so setting 1 reads back as 2
            ' while setting 4 reads back as 4.
            Return If((currencyDigitsFields < CurrencyDigitsDefault) Or currencyDigitsFields = Nothing, CurrencyDigitsDefault, currencyDigitsFields)
        End Get
        Set(value As Integer)
            currencyDigitsFields = value
            If TypeMasked = TypeMasked_Enum.Currency Then
                Text = String.Format("0,{0}", New String("0", CurrencyDigits))
            End If
        End Set
    End Property

    Public Property TypeMasked As TypeMasked_Enum
        Get
            Return typeMaskedField
        End Get
        Set(value As TypeMasked_Enum)

            typeMaskedField = value

            Select Case value

                Case TypeMasked_Enum.Currency
                    Text = String.Format("0,{0}", New String("0", CurrencyDigits))
                Case TypeMasked_Enum.Number
                    If Not String.IsNullOrEmpty(DefaultValue) Then
                        Text = DefaultValue
                    End If
            End Select

        End Set
    End Property

    Public Property AllowComma As Boolean
        Get
            Return allowCommaField
        End Get
        Set(value As Boolean)
            allowCommaField = value
        End Set
    End Property

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)

        ' Every other key, the comma included, is judged by ValidKeyPress, and its result replaces
        ' any Handled value that KeyPress handlers set.
        If Char.IsDigit(e.KeyChar) = False AndAlso e.KeyChar <> ControlChars.Back Then
            e.Handled = ValidKeyPress(e.KeyChar)
        End If
    End Sub

    ''' <summary>
    ''' Returns True to block the key. A comma passes only with AllowComma on, no comma present and
    ''' room for the decimals: with MaxLength 10 and two digits, a length of 8 gives 8 + 2 + 1 = 11
    ''' and is blocked.
    ''' </summary>
    Private Function ValidKeyPress(keyChar As Char) As Boolean
        If Me.AllowComma And keyChar = "," Then
            If Text.Contains(",") Then
                Return True
            Else
                If (Text.Length + Me.CurrencyDigits + 1) > MaxLength Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return True
        End If
    End Function

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)

        Select Case Me.TypeMasked
            Case TypeMasked_Enum.Number
                TypeMaskedNumber()
            Case TypeMasked_Enum.Currency
                TypeMaskedCurrency()
        End Select

    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        MyBase.OnLeave(e)

        If String.IsNullOrEmpty(Text) Then
            Text = DefaultValue
        ElseIf Strings.Right(Text, 1) = "," Then
            Text = String.Format("{0}{1}", Text, New String("0", Me.CurrencyDigits))
        End If

    End Sub

    Private Sub TypeMaskedNumber()

    End Sub

    Private Sub TypeMaskedCurrency()

        Dim txt = Text

        If String.IsNullOrEmpty(Text) Then
            Exit Sub
        End If

        txt = If(String.IsNullOrEmpty(Text), If(String.IsNullOrEmpty(DefaultValue), "0", DefaultValue), txt)
        ' Stripping separators turns the shown value back into its raw digits, so each new digit
        ' shifts the value one place left.
        txt = Regex.Replace(txt, "[^0-9]", "")
        If String.IsNullOrEmpty(txt) Then
            txt = "0"
        End If

        ' The last CurrencyDigits digits become decimals: typing 3 after a two-decimal zero gives
        ' the digits 0003, and 3 / 100 = 0.03.
        Dim valor = Double.Parse(txt) / Integer.Parse(String.Format("1{0}", New String("0", Me.CurrencyDigits)))

        ' N uses the current culture's separators; this assignment re-enters OnTextChanged, which
        ' rebuilds the same string from the same digits.
        Text = valor.ToString(String.Format("N{0}", Me.CurrencyDigits))
        ' Keeps the caret at the end so the next digit is appended there.
        Me.SelectionStart = Text.Length
    End Sub

End Class
