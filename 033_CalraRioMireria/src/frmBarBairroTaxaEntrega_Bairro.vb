''' <summary>
''' A row of frmBarBairroTaxaEntrega's grid: the neighbourhood and its delivery fee, in this order
''' (the form reads the fee from Cells(1)).
''' </summary>
Public Class frmBarBairroTaxaEntrega_Bairro
    Public Property Bairro As String
    Public Property TaxaEntrega As Decimal
End Class
