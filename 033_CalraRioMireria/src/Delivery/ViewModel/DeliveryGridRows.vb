' Seven row classes adapt delivery model objects (DeliverySubItem, RestauranteObservacao and
' DeliveryItem) into grid rows through ILinhaGrid. Each constructor stores the object in ItemBase.
' ItemBase is marked Browsable(False), and each read-only property marked Browsable(True) supplies
' one visible cell, tagged with width, alignment, header text and sort-mode attributes. Getters
' read through ItemBase on every access, so cells reflect the wrapped object's current values
' rather than a snapshot taken at construction. Bitmap properties supply fixed icon cells, and
' monetary values are rendered with the "N2" format.
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.ViewModels.Util.DataGrid
Imports System.ComponentModel

Namespace Delivery.ViewModel

    ''' <summary>
    ''' Wraps a DeliverySubItem as a three-column row showing code, description and quantity, with
    ''' no price or action columns.
    ''' </summary>
    Public Class DeliveryItemDetalhesAcompanhamentoGridRow
        Implements ILinhaGrid

        ''' <summary>
        ''' The item is stored without a null check, so passing Nothing makes every getter throw
        ''' NullReferenceException as soon as the row is read.
        ''' </summary>
        Public Sub New(ByVal mItem As DeliverySubItem)
            MyBase.New()
            Me.ItemBase = mItem
        End Sub

        <WidthColumn(75)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Código")>
        <Browsable(True)>
        Public ReadOnly Property Codigo() As String
            Get
                ' Falls back to Codigo when CodigoExibicao is Nothing or empty. For example,
                ' CodigoExibicao "" with Codigo "123" yields "123". IIf evaluates both arguments
                ' before choosing and returns Object, which is converted to String on return.
                Return IIf(String.IsNullOrEmpty(ItemBase.CodigoExibicao), ItemBase.Codigo, ItemBase.CodigoExibicao)
            End Get
        End Property

        <WidthColumn(285)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Descrição")>
        <Browsable(True)>
        Public ReadOnly Property Descricao() As String
            Get
                Return ItemBase.Descricao
            End Get
        End Property

        <WidthColumn(70)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Quantidade")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Quantidade() As String
            Get
                ' Quantity is converted to String without formatting, unlike the lançamento and
                ' manager rows, which pass it through DeliveryUtils.FormatQuantidade.
                Return ItemBase.Quantidade
            End Get
        End Property

        ''' <summary>
        ''' Kept out of the visible columns by Browsable(False), so code handling a row can reach
        ''' the wrapped model without it appearing as a cell. It is settable, so the row can be
        ''' repointed after construction.
        ''' </summary>
        <Browsable(False)>
        Public Property ItemBase As DeliverySubItem

    End Class

    ''' <summary>
    ''' Row for a DeliverySubItem that adds plus and minus icon columns next to code, description,
    ''' quantity and price. Its column widths are narrower than those of the other sub-item rows.
    ''' </summary>
    Public Class DeliveryAdicionalControlSelecionadoGridRow
        Implements ILinhaGrid

        Public Sub New(ByVal mItem As DeliverySubItem)
            MyBase.New()
            Me.ItemBase = mItem
        End Sub

        <WidthColumn(50)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Código")>
        <Browsable(True)>
        Public ReadOnly Property Codigo() As String
            Get
                ' Shows the raw Codigo, with none of the CodigoExibicao fallback used by the
                ' acompanhamento row.
                Return ItemBase.Codigo
            End Get
        End Property

        <WidthColumn(150)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Descrição")>
        <Browsable(True)>
        Public ReadOnly Property Descricao() As String
            Get
                Return ItemBase.Descricao
            End Get
        End Property

        <WidthColumn(40)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Quant")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Quantidade() As String
            Get
                Return ItemBase.Quantidade
            End Get
        End Property

        <WidthColumn(60)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Preço R$")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Preco() As String
            Get
                ' "N2" produces two decimals with group separators from the current culture. For
                ' example, 1234.5 becomes "1,234.50" under en-US and "1.234,50" under pt-BR.
                Return ItemBase.Preco.ToString("N2")
            End Get
        End Property

        ''' <summary>
        ''' A single-space header leaves the icon column visually untitled. The getter ignores
        ''' ItemBase, so every row shows the same image.
        ''' </summary>
        <WidthColumn(25)>
        <DisplayName(" ")>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Adicionar() As Bitmap
            Get
                Return My.Resources.delivery_mais_21_space
            End Get
        End Property

        <WidthColumn(25)>
        <DisplayName(" ")>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Remover() As Bitmap
            Get
                ' Same pattern as Adicionar but with the minus resource. The item carries nothing
                ' that tells the two icons apart, so the column they sit in is the only
                ' difference.
                Return My.Resources.delivery_menos_21_space
            End Get
        End Property

        <Browsable(False)>
        Public Property ItemBase As DeliverySubItem

    End Class

    ''' <summary>
    ''' Read-only detail row for a DeliverySubItem that adds a Total column after price and has no
    ''' icon columns.
    ''' </summary>
    Public Class DeliveryItemDetalhesAdicionalGridRow
        Implements ILinhaGrid

        Public Sub New(ByVal mItem As DeliverySubItem)
            MyBase.New()
            Me.ItemBase = mItem
        End Sub

        <WidthColumn(60)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Código")>
        <Browsable(True)>
        Public ReadOnly Property Codigo() As String
            Get
                Return ItemBase.Codigo
            End Get
        End Property

        <WidthColumn(300)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Descrição")>
        <Browsable(True)>
        Public ReadOnly Property Descricao() As String
            Get
                Return ItemBase.Descricao
            End Get
        End Property

        <WidthColumn(70)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Quantidade")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Quantidade() As String
            Get
                Return ItemBase.Quantidade
            End Get
        End Property

        <WidthColumn(70)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Preço R$")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Preco() As String
            Get
                ' Price and total both use "N2", so the two columns line up with matching
                ' decimals.
                Return ItemBase.Preco.ToString("N2")
            End Get
        End Property

        <WidthColumn(75)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Total R$")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Total() As String
            Get
                ' Total is read from the model as it is, not recomputed here from Preco and
                ' Quantidade, so any mismatch originates in DeliverySubItem.
                Return ItemBase.Total.ToString("N2")
            End Get
        End Property

        <Browsable(False)>
        Public Property ItemBase As DeliverySubItem

    End Class

    ''' <summary>
    ''' Wraps a RestauranteObservacao rather than a delivery item and exposes only its text plus the
    ''' same plus and minus icon columns as the selected add-on row.
    ''' </summary>
    Public Class DeliveryObservacaoControlGridRow
        Implements ILinhaGrid

        Public Sub New(ByVal mItem As RestauranteObservacao)
            MyBase.New()
            Me.ItemBase = mItem
        End Sub

        <WidthColumn(180)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Descrição")>
        <Browsable(True)>
        Public ReadOnly Property Descricao() As String
            Get
                ' The Observacao text is shown under the "Descrição" header.
                Return ItemBase.Observacao
            End Get
        End Property

        <WidthColumn(25)>
        <DisplayName(" ")>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Adicionar() As Bitmap
            Get
                Return My.Resources.delivery_mais_21_space
            End Get
        End Property

        <WidthColumn(25)>
        <DisplayName(" ")>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Remover() As Bitmap
            Get
                ' Reuses the minus resource from the add-on row, so both grids share identical
                ' icons.
                Return My.Resources.delivery_menos_21_space
            End Get
        End Property

        <Browsable(False)>
        Public Property ItemBase As RestauranteObservacao
    End Class

    ''' <summary>
    ''' Read-only row for a DeliveryItem with code, description and quantity.
    ''' </summary>
    Public Class DeliveryUltimoPedidoGridRow
        Implements ILinhaGrid

        Public Sub New(ByVal mItem As DeliveryItem)
            MyBase.New()
            Me.ItemBase = mItem
        End Sub

        <WidthColumn(60)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Código")>
        <Browsable(True)>
        Public ReadOnly Property Codigo() As String
            Get
                ' CodigoExibicao is used directly, with no fallback to Codigo, so an empty display
                ' code yields an empty cell here.
                Return ItemBase.CodigoExibicao
            End Get
        End Property

        <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Descrição")>
        <Browsable(True)>
        Public ReadOnly Property Descricao() As String
            Get
                ' This is the only visible property in the file without a WidthColumn attribute,
                ' so its width depends on whatever the grid utilities do when none is given.
                Return ItemBase.Descricao
            End Get
        End Property

        <WidthColumn(70)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Quantidade")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Quantidade() As String
            Get
                ' Raw quantity is shown without FormatQuantidade, unlike the lançamento and
                ' manager rows.
                Return ItemBase.Quantidade
            End Get
        End Property

        <Browsable(False)>
        Public Property ItemBase As DeliveryItem

    End Class

    ''' <summary>
    ''' Full order-entry row for a DeliveryItem, with item number, code, description, formatted
    ''' quantity, price, add-on total, line total and an actions icon.
    ''' </summary>
    Public Class DeliveryLancamentoItemGridRow
        Implements ILinhaGrid

        Public Sub New(ByVal mItem As DeliveryItem)
            MyBase.New()
            Me.ItemBase = mItem
        End Sub

        <WidthColumn(40)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Item")>
        <Browsable(True)>
        Public ReadOnly Property Item() As String
            Get
                ' Ordem is returned through implicit conversion to String, so the cell holds its
                ' text form.
                Return ItemBase.Ordem
            End Get
        End Property

        <WidthColumn(60)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Código")>
        <Browsable(True)>
        Public ReadOnly Property Codigo() As String
            Get
                Return ItemBase.CodigoExibicao
            End Get
        End Property

        <WidthColumn(210)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Descrição")>
        <Browsable(True)>
        Public ReadOnly Property Descricao() As String
            Get
                Return ItemBase.Descricao
            End Get
        End Property

        <WidthColumn(70)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Quantidade")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Quantidade() As String
            Get
                ' Quantity is formatted through DeliveryUtils.FormatQuantidade, giving this column
                ' the same text as the manager row.
                Return DeliveryUtils.FormatQuantidade(ItemBase.Quantidade)
            End Get
        End Property

        <WidthColumn(70)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Preço R$")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Preco() As String
            Get
                Return ItemBase.Preco.ToString("N2")
            End Get
        End Property

        <WidthColumn(75)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Adicionais R$")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Adicionais() As String
            Get
                ' The add-on amount is a separate model value and is displayed beside Preco rather
                ' than folded into it.
                Return ItemBase.AdicionaisTotal.ToString("N2")
            End Get
        End Property

        <WidthColumn(75)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Total R$")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Total() As String
            Get
                ' Total comes straight from the model, so nothing here adds Preco and Adicionais
                ' together.
                Return ItemBase.Total.ToString("N2")
            End Get
        End Property

        <WidthColumn(30)>
        <DisplayName(" ")>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Acoes() As Bitmap
            Get
                ' Every row gets the same actions image, regardless of the item's state.
                Return My.Resources.delivery_acoes_21_space
            End Get
        End Property

        <Browsable(False)>
        Public Property ItemBase As DeliveryItem
    End Class

    ''' <summary>
    ''' Same column set as DeliveryLancamentoItemGridRow, except Descricao is 200 wide instead of
    ''' 210, Adicionais is 80 instead of 75, and the action column uses the item-details icon.
    ''' </summary>
    Public Class DeliveryManagerItemGridRow
        Implements ILinhaGrid

        Public Sub New(ByVal mItem As DeliveryItem)
            MyBase.New()
            Me.ItemBase = mItem
        End Sub

        <WidthColumn(40)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Item")>
        <Browsable(True)>
        Public ReadOnly Property Item() As String
            Get
                Return ItemBase.Ordem
            End Get
        End Property

        <WidthColumn(60)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Código")>
        <Browsable(True)>
        Public ReadOnly Property Codigo() As String
            Get
                Return ItemBase.CodigoExibicao
            End Get
        End Property

        <WidthColumn(200)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleLeft)>
        <DisplayName("Descrição")>
        <Browsable(True)>
        Public ReadOnly Property Descricao() As String
            Get
                Return ItemBase.Descricao
            End Get
        End Property

        <WidthColumn(70)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <DisplayName("Quantidade")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Quantidade() As String
            Get
                ' Uses the same FormatQuantidade call as the order-entry row, keeping both grids
                ' consistent.
                Return DeliveryUtils.FormatQuantidade(ItemBase.Quantidade)
            End Get
        End Property

        <WidthColumn(70)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Preço R$")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Preco() As String
            Get
                Return ItemBase.Preco.ToString("N2")
            End Get
        End Property

        <WidthColumn(80)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Adicionais R$")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Adicionais() As String
            Get
                Return ItemBase.AdicionaisTotal.ToString("N2")
            End Get
        End Property

        <WidthColumn(75)>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleRight)>
        <DisplayName("Total R$")>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Total() As String
            Get
                Return ItemBase.Total.ToString("N2")
            End Get
        End Property

        <WidthColumn(30)>
        <DisplayName(" ")>
        <AlignmentColumn(DataGridViewContentAlignment.MiddleCenter)>
        <Browsable(True)>
        <SortMode(DataGridViewColumnSortMode.NotSortable)>
        Public ReadOnly Property Acoes() As Bitmap
            Get
                ' Differs from the order-entry row only in this resource, which is the one visible
                ' distinction between the two action columns.
                Return My.Resources.delivery_item_detalhes_21_space
            End Get
        End Property

        <Browsable(False)>
        Public Property ItemBase As DeliveryItem
    End Class
End Namespace
