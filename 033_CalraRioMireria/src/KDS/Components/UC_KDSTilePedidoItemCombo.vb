' A tile that shows a combo item's description and stacks one child tile per accompaniment item
' inside pnlItens. The constructor stores the item and parent form, sets the back color, then
' builds the children, sized from the configured orders per page.
Imports CalraRio.Mireria.KDS.ViewModels
Imports Mireria.Configuracao

Namespace KDS.Components
Public Class UC_KDSTilePedidoItemCombo
    ''' <summary>
    ''' Zero-based index of the last child built, so it stays 0 with zero or one accompaniment.
    ''' </summary>
    Dim _ordemIdUltimo As Integer = 0
    Private _item As KDSPedidoItemViewModel
    Dim _frmParent As frmKDSPainel
    Public ReadOnly Property OrdemIdUltimo As String
        Get
            Return _ordemIdUltimo
        End Get
    End Property
    Public WriteOnly Property Selecionado As Boolean
        Set(value As Boolean)
            ' Selected adds a 4-pixel left padding, and unselected keeps only the right one.
            Padding = IIf(value, New Padding(4, 0, 4, 0), New Padding(0, 0, 4, 0))
        End Set
    End Property

    Public ReadOnly Property Item As KDSPedidoItemViewModel
        Get
            Return _item
        End Get
    End Property

    Sub New(item As KDSPedidoItemViewModel, frmParent As frmKDSPainel, Optional contador As Integer = 0, Optional backColorItem As Color = Nothing, Optional backColorParent As Color = Nothing)
        InitializeComponent()

        _item = item
        ' Child tags append their index to this value, so contador 3 and index 12 gives "312".
        Me.Tag = contador
        lblDescricaoCombo.Text = item.Descricao
        BackColor = backColorParent
        _frmParent = frmParent
        SetListaDeItens()
    End Sub

    Private Sub SetListaDeItens()
        Dim lstItens As New List(Of UC_KDSTilePedidoItem)
        Dim i As Integer = 0

        ' The width is 410 by default, 230 at 10 orders per page and 320 at 8.
        Dim ItemWidth As Integer = 410
        If MireriaConfig.KDS_QuantidadeDePedidosPorPagina = 10 Then
            ItemWidth = 230
        End If
        If MireriaConfig.KDS_QuantidadeDePedidosPorPagina = 8 Then
            ItemWidth = 320
        End If
        Dim pnlItensHeight As Integer = pnlItens.Height
        Dim userControlHeight = Height
        For Each itemCombo In _item.ItemAcompanhamentos
            ' An accompaniment with PedidoId 0 takes the combo's order id.
            If itemCombo.PedidoId = 0 Then itemCombo.PedidoId = _item.PedidoId
            Dim ucItem = GetUcItem(i, itemCombo, BackColor)
            _ordemIdUltimo = i
            ucItem.Tag = $"{Tag}{i}"
            ucItem.pnlBackGround.BackColor = BackColor
            ucItem.Dock = DockStyle.None
            ' Size, minimum and maximum share one width, so layout cannot stretch the child.
            ucItem.Size = New Size(ItemWidth, ucItem.Size.Height)
            ucItem.MinimumSize = New Size(ItemWidth, ucItem.Size.Height)
            ucItem.MaximumSize = New Size(ItemWidth, ucItem.Size.Height)

            ucItem.TabStop = False
            pnlItens.Controls.Add(ucItem)
            ' The first child fits the designed height, and each later one adds 90 pixels, so
            ' three children add 180.
            If i > 0 Then
                pnlItens.Height += 90
                Height += 90
            End If

            i += 1
        Next
    End Sub

    Private Function GetUcItem(i As Integer, item As KDSPedidoItemViewModel, Optional backColorParent As Color = Nothing) As UC_KDSTilePedidoItemComboItem
        Dim ucItem = New UC_KDSTilePedidoItemComboItem(item, _frmParent, backColorParent)

        ucItem.Padding = New Padding(0, 0, 4, 0)
        ucItem.Dock = DockStyle.Left
        Return ucItem
    End Function
End Class
End Namespace
