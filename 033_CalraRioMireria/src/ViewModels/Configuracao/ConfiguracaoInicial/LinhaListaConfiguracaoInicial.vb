' Wraps an ECF configuration as a read-only grid row. The register number, NFC-e series and store
' name appear as columns, while the configuration object itself stays out of the grid.
Imports System.ComponentModel
Imports CalraRio.Mireria.ViewModels.Util.DataGrid
Imports Mireria.DataManager.Modelo

Namespace ViewModels.Configuracao.ConfiguracaoInicial
Public Class LinhaListaConfiguracaoInicial
    Implements ILinhaGrid

    Private _configuracao As ECFConfig

    ''' <summary>
    ''' Hidden from the generated columns, yet it lets a caller recover the full configuration from
    ''' a selected row.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Configuracao As ECFConfig
        Get
            Return _configuracao
        End Get
    End Property

    Sub New(configuracao As ECFConfig)
        _configuracao = configuracao
    End Sub

    ''' <summary>
    ''' The width, alignment and display-name attributes lay out this column. Each getter reads the
    ''' wrapped configuration live, so changes to it show on the next refresh.
    ''' </summary>
    <WidthColumn(100)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
    <DisplayName("N° Caixa")>
    <Browsable(True)>
    Public ReadOnly Property NrCaixa As String
        Get
            Return _configuracao.ECF_CX
        End Get
    End Property

    <WidthColumn(100)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
    <DisplayName("Série NFC-e")>
    <Browsable(True)>
    Public ReadOnly Property NrSerie As String
        Get
            Return _configuracao.NFCe_Serie
        End Get
    End Property

    <WidthColumn(250)>
    <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
    <DisplayName("Loja")>
    <Browsable(True)>
    Public ReadOnly Property Loja As String
        Get
            Return _configuracao.LojaOrigemNome
        End Get
    End Property

End Class
End Namespace
