Imports System.ComponentModel

Namespace ViewModels.Util.DataGrid
''' <summary>
''' A BindingList that a DataGridView can sort by clicking a column header: the rows are ordered
''' by the value of the column's property.
''' </summary>
Public Class SortableBindingList(Of T)
    Inherits BindingList(Of T)

    Private mOrdenada As Boolean
    Private mDirecao As ListSortDirection
    Private mPropriedade As PropertyDescriptor

    Protected Overrides ReadOnly Property SupportsSortingCore As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property IsSortedCore As Boolean
        Get
            Return mOrdenada
        End Get
    End Property

    Protected Overrides ReadOnly Property SortDirectionCore As ListSortDirection
        Get
            Return mDirecao
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore As PropertyDescriptor
        Get
            Return mPropriedade
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)
        Dim itens = DirectCast(Me.Items, List(Of T))
        itens.Sort(Function(a, b)
                       Dim resultado = Comparer.Default.Compare(prop.GetValue(a), prop.GetValue(b))
                       Return If(direction = ListSortDirection.Ascending, resultado, -resultado)
                   End Function)
        mPropriedade = prop
        mDirecao = direction
        mOrdenada = True
        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    Protected Overrides Sub RemoveSortCore()
        mOrdenada = False
        mPropriedade = Nothing
    End Sub

End Class
End Namespace
