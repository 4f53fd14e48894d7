Namespace ViewModels.Util.DataGrid
''' <summary>
''' A grid row view model (the rows that LinhaGridUtil lays out in a DataGridView).
''' </summary>
Public Interface ILinhaGrid
End Interface
End Namespace
