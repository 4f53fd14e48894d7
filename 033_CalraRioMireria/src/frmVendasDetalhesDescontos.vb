''' <summary>
''' Shows which items of a sale got a discount, in two list views: one for promotion discounts and
''' one for item discounts. Load keeps the non-cancelled items that have either discount, closes
''' with a notice if there are none, and fills the two total labels. It then passes that subset to
''' the promotion filler and then to the discount filler, and each groups rows by merchandise ID and
''' description. The order of those two calls matters because the discount filler may resize the
''' promotion list. Escape closes the form with a Cancel result.
''' </summary>
Public Class frmVendasDetalhesDescontos

#Region " Atributos do Form "

    ''' <summary>
    ''' Set only by the list constructor; the parameterless one leaves it Nothing, which Load would
    ''' query, so callers need the list constructor.
    ''' </summary>
    Private _listaPedidoItem As List(Of Global.Mireria.DataManager.Modelo.PedidoItem)

    Dim indice As String

#End Region

    Sub New()
        InitializeComponent()
    End Sub

    Sub New(ByRef listaPedidoItem As List(Of Global.Mireria.DataManager.Modelo.PedidoItem))
        ' Runs InitializeComponent before the list is stored, so controls exist when Load fires.
        Me.New()
        Me._listaPedidoItem = listaPedidoItem

    End Sub


#Region " LoadForm "
    Private Sub frmVendasDetalhesDescontos_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Cancelado = False guards both branches, so a cancelled item is never listed, whatever
        ' its discount.
        Dim mercadoriasComDesconto = (From p In _listaPedidoItem
                         Where (p.DescontoItem > 0 Or p.DescontoPromocaoValor > 0) And p.Cancelado = False
                         Select p).ToList()

        ' Return after Close stops Load from filling labels and lists.
        If mercadoriasComDesconto.Count = 0 Then
            MessageBox.Show("Ops, Infelizmente não encontramos Mercadorias com Promoção ou Desconto!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
            Return
        End If

        ' Sums every non-cancelled item, discounted or not, so the label shows the whole purchase
        ' rather than only the listed items.
        Dim subTotal As Decimal = (From x In _listaPedidoItem
                                 Where x.Cancelado = False
                                 Select x.Total).Sum()

        Dim economiaItemTotal As Double = (From x In mercadoriasComDesconto
                                           Select Convert.ToDouble(IIf(x.DescontoItem > 0, x.DescontoItem, x.DescontoPromocaoValor))).Sum

        lblTotalDaCompra.Text = String.Format("TOTAL DA COMPRA: R$ {0}", String.Format("{0:N2}", subTotal))
        lblVoceEconomizou.Text = String.Format("VOCÊ ECONOMIZOU: R$ {0}", String.Format("{0:N2}", economiaItemTotal))

        popularItenEmPromocao(mercadoriasComDesconto)
        popularItenComDesconto(mercadoriasComDesconto)

    End Sub
#End Region

#Region " lvwItensEmPromocao "
    Private Sub popularItenEmPromocao(mercadorias As List(Of Global.Mireria.DataManager.Modelo.PedidoItem))

        ' An empty subset hides the label, divider panel and list together.
        Dim mercadoriasComPromocao = (From p In mercadorias
                                       Where p.DescontoPromocaoValor > 0
                                       Select p).ToList()

        If mercadoriasComPromocao.Count = 0 Then

            lblItensEmPromocao.Visible = False
            pnlLinhaItensEmPromocao.Visible = False
            lvwItensEmPromocao.Visible = False
            Return
        End If

        ' Items sharing an ID but differing in Situacao or description land in separate rows;
        ' Total sums SubTotal and Desconto sums the promotion value.
        Dim agruparMercadoria = From m In mercadoriasComPromocao
                                Group m By Codigo = m.MercadoriaID, Descricao = String.Format("{0} {1} {2}", m.DescricaoItem, m.Situacao, m.Mercadoria.Unidade) Into g = Group
                                Select New With {.Código = Codigo, .Descrição = Descricao, .Total = (From x In g Select Convert.ToDouble(x.SubTotal)).Sum(), .Desconto = (From x In g Select Convert.ToDouble(x.DescontoPromocaoValor)).Sum(), .TotalLiquido = (From x In g Select x.Total).Sum()}

        Dim indice As Integer = 1
        ' Clear drops columns as well as items, which is why columns are added again here.
        lvwItensEmPromocao.Clear()
        With lvwItensEmPromocao
            .Columns.Add("ITEM", 50, HorizontalAlignment.Right)
            .Columns.Add("CÓDIGO", 60, HorizontalAlignment.Center)
            .Columns.Add("DESCRIÇÃO", 250, HorizontalAlignment.Left)
            .Columns.Add("VALOR TOTAL", 100, HorizontalAlignment.Right)
            .Columns.Add("DESCONTO", 80, HorizontalAlignment.Right)
            .Columns.Add("TOTAL LÍQUIDO", 110, HorizontalAlignment.Right)
        End With

        For Each item In agruparMercadoria.ToList

            ' Row number is zero-padded, so 1 shows as "0001".
            Dim infoMercadoriasPromocao As New ListViewItem(Format(indice, "0000"))

            infoMercadoriasPromocao.SubItems.Add(CStr(item.Código))
            infoMercadoriasPromocao.SubItems.Add(item.Descrição)
            infoMercadoriasPromocao.SubItems.Add(String.Format("{0:N2}", item.Total))
            infoMercadoriasPromocao.SubItems.Add(String.Format("-{0}", String.Format("{0:N2}", item.Desconto)))
            ' Net is computed as Total minus Desconto, not taken from TotalLiquido, e.g. SubTotal
            ' 30.00 with promotion 5.00 shows 25.00.
            infoMercadoriasPromocao.SubItems.Add(String.Format("{0:N2}", item.Total - item.Desconto))

            infoMercadoriasPromocao.Font = New Font("Tahoma", 9, FontStyle.Bold)

            ' Rows arrive in order, so inserting at indice - 1 appends.
            lvwItensEmPromocao.Items.Insert(indice - 1, infoMercadoriasPromocao)
            indice += 1

        Next
        lvwItensEmPromocao.Update()

    End Sub
#End Region

#Region " lvwItensComDesconto "
    Private Sub popularItenComDesconto(mercadorias As List(Of Global.Mireria.DataManager.Modelo.PedidoItem))

        Dim mercadoriasComPromocao = (From p In mercadorias
                                       Where p.DescontoItem > 0
                                       Select p).ToList()

        If mercadoriasComPromocao.Count = 0 Then

            lblItensComDesconto.Visible = False
            pnlLinhaItensComDesconto.Visible = False
            lvwItensComDesconto.Visible = False

            ' Doubles the promotion list's height to take the space of the hidden list, which
            ' assumes the promotion list was already laid out.
            lvwItensEmPromocao.Height += lvwItensEmPromocao.Height
            Return
        End If

        ' The gross is rebuilt as Total + DescontoItem, e.g. Total 18.00 and DescontoItem 2.00
        ' give 20.00, -2.00 and 18.00 in the last three columns.
        Dim agruparMercadoria = From m In mercadoriasComPromocao
                                Group m By Codigo = m.MercadoriaID, Descricao = String.Format("{0} {1} {2}", m.DescricaoItem, m.Situacao, m.Mercadoria.Unidade) Into g = Group
                                Select New With {.Código = Codigo, .Descrição = Descricao, .Total = (From x In g Select Convert.ToDouble(x.Total + x.DescontoItem)).Sum(), .Desconto = (From x In g Select Convert.ToDouble(x.DescontoItem)).Sum(), .TotalLiquido = (From x In g Select x.Total).Sum()}

        Dim indice As Integer = 1
        lvwItensComDesconto.Clear()
        With lvwItensComDesconto
            .Columns.Add("ITEM", 50, HorizontalAlignment.Right)
            .Columns.Add("CÓDIGO", 60, HorizontalAlignment.Center)
            .Columns.Add("DESCRIÇÃO", 250, HorizontalAlignment.Left)
            .Columns.Add("VALOR TOTAL", 100, HorizontalAlignment.Right)
            .Columns.Add("DESCONTO", 80, HorizontalAlignment.Right)
            .Columns.Add("TOTAL LÍQUIDO", 110, HorizontalAlignment.Right)
        End With

        For Each item In agruparMercadoria.ToList

            Dim infoMercadoriasPromocao As New ListViewItem(Format(indice, "0000"))

            infoMercadoriasPromocao.SubItems.Add(CStr(item.Código))
            infoMercadoriasPromocao.SubItems.Add(item.Descrição)
            infoMercadoriasPromocao.SubItems.Add(String.Format("{0:N2}", item.Total))
            infoMercadoriasPromocao.SubItems.Add(String.Format("-{0}", String.Format("{0:N2}", item.Desconto)))
            ' Unlike the promotion list, the net column comes straight from the summed item Total.
            infoMercadoriasPromocao.SubItems.Add(String.Format("{0:N2}", item.TotalLiquido))

            infoMercadoriasPromocao.Font = New Font("Tahoma", 9, FontStyle.Bold)

            lvwItensComDesconto.Items.Insert(indice - 1, infoMercadoriasPromocao)
            indice += 1

        Next
        lvwItensComDesconto.Update()

    End Sub
#End Region

    Private Sub frmVendasDetalhesDescontos_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            ' Setting DialogResult before Close lets a ShowDialog caller read Cancel.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
End Class
