Namespace Utils.Pix
    ''' <summary>
    ''' An AlrarelPay account of the store where Pix charges are paid, as the account screen lists it
    ''' and the setting Pix_ContasBancarias keeps it (JSON).
    ''' </summary>
    Public Class PixBank
        Public Property Id As String
        Public Property BankName As String
        Public Property Institution As String
    End Class
End Namespace
