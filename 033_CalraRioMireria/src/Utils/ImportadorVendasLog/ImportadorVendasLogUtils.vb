Namespace Utils.ImportadorVendasLog
    ''' <summary>
    ''' The sales-log import (frmMenuFiscal2's Ctrl+Alt+U, frmImportadorVendasLogPainel): ImportandoVendas
    ''' is on while an import runs, and EnvioPedidoBgWorker skips sending the log meanwhile.
    ''' </summary>
    Public Class ImportadorVendasLogUtils
        Public Shared Property ImportandoVendas As Boolean
    End Class
End Namespace
