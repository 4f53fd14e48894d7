' Wraps one ConfigBriveVo as a row of the online-shop settings grid. The public read-only
' properties become the columns: company text, device text and two fixed icons. The attributes on
' each property set the header text, width and alignment, and turn off sorting;
' LinhaGridUtil.DefineColumnsLayout reads them after binding. ModelBase lets callers get the
' wrapped configuration back from a row.
Imports System.ComponentModel
Imports CalraRio.ApiManager.Model
Namespace ViewModels.BriveVoConfiguracao
''' <summary>
''' Row model for the online-shop settings grid, wrapping one ConfigBriveVo. Its columns come
''' from the public properties.
''' </summary>
Public Class LinhaBriveVoConfig
    Implements Util.DataGrid.ILinhaGrid


    ''' <summary>
    ''' Every column reads through this object, so it must not be Nothing when the grid reads the
    ''' text columns.
    ''' </summary>
    <Browsable(False)> Private mModel As ConfigBriveVo

    ''' <summary>
    ''' Resource names looked up in My.Resources; the same icon is returned for every row.
    ''' </summary>
    Private Const IMG_TEST As String = "conection_test"
    Private Const IMG_VISUALIZE As String = "zoom_icon_20"

    Public Sub New(ByVal model As ConfigBriveVo)
        mModel = model
    End Sub

    <Util.DataGrid.WidthColumn(235), DisplayName("Empresa"), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleLeft), Browsable(True), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Empresa As String
        Get
            Return mModel.Empresa
        End Get
    End Property

    <Util.DataGrid.WidthColumn(140), DisplayName("Dispositivo"), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleLeft), Browsable(True), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Dispositivo As String
        Get
            Return mModel.Device
        End Get
    End Property

    <Util.DataGrid.WidthColumn(50), DisplayName("Testar"), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), Browsable(True), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property TestConection() As Bitmap
        Get
            ' GetObject returns Nothing for an unknown name, so a renamed resource yields an empty
            ' image value rather than an exception here.
            Return My.Resources.ResourceManager.GetObject(IMG_TEST)
        End Get
    End Property

    <Util.DataGrid.WidthColumn(65), DisplayName("Visualizar"), Util.DataGrid.AlignmentColumn(DataGridViewContentAlignment.MiddleCenter), Browsable(True), Util.DataGrid.SortMode(DataGridViewColumnSortMode.NotSortable)>
    Public ReadOnly Property Editar() As Bitmap
        Get
            Return My.Resources.ResourceManager.GetObject(IMG_VISUALIZE)
        End Get
    End Property

    Public Function ModelBase() As ConfigBriveVo
        Return mModel
    End Function

End Class
End Namespace
