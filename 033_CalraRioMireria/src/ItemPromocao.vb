''' <summary>
''' A promotion taken by a line of the counter sale; frmVendasCaixa keeps a list of them
''' (mListaItensPromocao) and reads no member of it.
''' </summary>
Public Class ItemPromocao
End Class
