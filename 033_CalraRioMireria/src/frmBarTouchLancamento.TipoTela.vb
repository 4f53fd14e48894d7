' Declares the form's integer-backed TipoTelaLancamento enum, and Option Compare Text makes string
' comparisons in this file case-insensitive.
Option Compare Text

Imports CalraRio.Mireria.Bar.Util
Imports Mireria.DataManager.Modelo
Imports DManager = Mireria.DataManager
Imports VendasManager = Mireria.DataManager
Imports Mireria.Config
Imports Mireria.Configuracao
Imports Mireria.DataManager.Util
Imports Mireria.Utils
Imports Mireria.PrinterManager
Imports System.Drawing
Imports CalraRio.Mireria.Bar

Partial Public Class frmBarTouchLancamento
    Inherits System.Windows.Forms.Form

#Region "Enum"
    Public Enum TipoTelaLancamento As Integer
        ''' <summary>
        ''' Explicit values keep each member's integer fixed even if members are reordered.
        ''' </summary>
        VENDA_DIRETA = 0
        APOIO = 1
    End Enum
#End Region

End Class
