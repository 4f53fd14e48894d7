' Bills a sale's items into this cash-register form and the fiscal printer, then draws each billed
' item in the list view and refreshes the prescription warning and the combo legend.
' AutoIniciaImpressao works on a clone of the order. It optionally opens the fiscal coupon, then
' merges plain repeated items of the same product and attendant into one line and bills each line
' through FaturarItem. Each billed line is handed to ListarItens, and the coupon is closed at the
' end. The other members are helpers for serial and per-client pricing, manual fuel-pump sales and
' key filtering. Option Compare Text makes string comparisons such as "NORTENEX" and "FARMACIA"
' case-insensitive.
Option Compare Text

Imports CalraRio.Mireria.Permissoes
Imports CalraRio.Mireria.Bar
Imports CalraRio.Mireria.Bar.Impressoes
Imports System.Text
Imports CalraRio.DataManager
Imports System.Drawing.Drawing2D
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Controle
Imports Mireria.Configuracao
Imports CalraRio.Mireria.Modulos.Fiscal.Modelo
Imports CalraRio.Mireria.Fiscal.Core
Imports Mireria.DataManager

Partial Public Class frmVendasCaixa
    Inherits System.Windows.Forms.Form

#Region "Private Variables"
#End Region

#Region "Properties"
    ''' <summary>
    ''' mIndiceItemAtual is the first Indice given to billed lines, and each billed line takes the
    ''' next number; taxaPercentual is only used when AbrirCupom lets the sale be closed.
    ''' </summary>
    Private Sub AutoIniciaImpressao(mVendas As Global.Mireria.DataManager.Modelo.Pedido, Optional AbrirCupom As Boolean = True, Optional ByVal mIndiceItemAtual As Integer = 1, Optional taxaPercentual As Decimal = 0)
        Dim tmpPedido As Global.Mireria.DataManager.Modelo.Pedido = New Global.Mireria.DataManager.Modelo.Pedido()
        ' CompletarItem runs on the original items before cloning, so the clone that is iterated
        ' carries the completed data, while mVendas.Itens is replaced at the end.
        mVendas.Itens.ForEach(AddressOf CompletarItem)
        tmpPedido = mVendas.Clone

        Dim mLastPedidoItem As PedidoItem = Nothing

        ' The same AbrirCupom flag that opens the coupon here also decides whether the sale is
        ' closed at the end.
        If AbrirCupom Then
            mECF.AbrirCupomFiscal(tmpPedido.Cliente)
        End If

        Dim mIndice As Integer = mIndiceItemAtual

        ' Items are grouped only when the delivery integration is not NORTENEX and the grid search
        ' module is off, or when the server type is MED.
        If mVendas.IntegracaoDelivery <> "NORTENEX" AndAlso (Not MireriaConfig.Modulos_PesquisaNaGrade Or MireriaConfig.ServidorTipo = Enuns.TipoServidor.MED) Then
            For Each Mercadoria In (From f As PedidoItem In tmpPedido.Itens Where Not f.Cancelado Select f.MercadoriaID).Distinct
                ' Attendant IDs come from all items of the product, cancelled ones included, so an
                ' attendant with only cancelled items yields an empty list below and nothing is
                ' billed for it.
                Dim mIdItemAtendente As List(Of Integer) = (From list As PedidoItem In tmpPedido.Itens Where list.MercadoriaID = Mercadoria Select list.AtendenteItemID).Distinct().ToList

                For Each atendimentoDistinct In mIdItemAtendente
                    Dim mListaItensCodigosBarras As List(Of PedidoItem) = (From list As PedidoItem In tmpPedido.Itens Where list.MercadoriaID = Mercadoria And list.AtendenteItemID = atendimentoDistinct And Not list.Cancelado).ToList

                    For contador = 0 To mListaItensCodigosBarras.Count - 1
                        Dim itemAtual As PedidoItem = mListaItensCodigosBarras(contador)
                        ' An item gets its own line if it is a scale barcode, sold by kg, or has
                        ' accompaniments, or if a later item in the group has a promotional price.
                        ' Example: three units of one product by one attendant, the third with
                        ' PrecoBruto 4 on promotion against a Preco of 5: the first two are billed
                        ' alone and the third is merged.
                        If itemAtual.IsCodigoBalanca = True Or itemAtual.Mercadoria.ConverterEmKg Or itemAtual.Acompanhamentos IsNot Nothing Or itemAtual.Mercadoria.TemAcompanhamento Or DesagruparPreco(itemAtual, GetItensRestantes(contador, mListaItensCodigosBarras)) Then
                            If FaturarItem(itemAtual) Then
                                itemAtual.Indice = mIndice
                                mIndice = mIndice + 1
                                mMercadorias.Add(itemAtual)
                                Me.ListarItens()
                            Else
                                ' A failed item is skipped without taking an index, and the loop
                                ' moves on.
                                Continue For
                            End If
                        Else
                            If mLastPedidoItem Is Nothing Then
                                ' The merged line is a clone, so accumulating quantities never
                                ' changes the order's own item.
                                mLastPedidoItem = itemAtual.Clone()
                            Else
                                ' The discount becomes a quantity-weighted average: 2 units at 10%
                                ' plus 3 at 0% gives (20 + 0) / 5 = 4%.
                                mLastPedidoItem.DescontoPercentual = (mLastPedidoItem.DescontoPercentual * mLastPedidoItem.Quantidade + itemAtual.DescontoPercentual * itemAtual.Quantidade) / (mLastPedidoItem.Quantidade + itemAtual.Quantidade)
                                mLastPedidoItem.Quantidade += itemAtual.Quantidade
                            End If
                        End If
                    Next

                    ' One merged line is billed per product and attendant group; it is reset even
                    ' when billing fails, so the next group starts empty.
                    If mLastPedidoItem IsNot Nothing Then
                        If FaturarItem(mLastPedidoItem) Then
                            mLastPedidoItem.Indice = mIndice
                            mIndice = mIndice + 1
                            Me.Mercadorias.Add(mLastPedidoItem)
                            Me.ListarItens()
                        End If
                        mLastPedidoItem = Nothing
                    End If
                Next
            Next
        Else
            ' On this path every active item is listed at once and then billed. FaturarItem's
            ' result is ignored, no Indice is set and ListarItens is not called.
            Dim mItensAtivos = tmpPedido.Itens.Where(Function(i) Not i.Cancelado).ToList
            Mercadorias.AddRange(mItensAtivos)
            mItensAtivos.ForEach(Sub(entry)
                                        FaturarItem(entry)
                                    End Sub
                                )
        End If

        ' Cancelled items (left out above) are billed with their returned quantity. If one fails, the sub
        ' ends here, so the sale is never closed.
        For Each f In (From c As PedidoItem In tmpPedido.Itens Where c.Cancelado = True).ToList.Distinct
            mLastPedidoItem = f.Clone
            ' A cancelled item is billed with its returned quantity rather than its sold quantity.
            mLastPedidoItem.Quantidade = mLastPedidoItem.QuantidadeDevolvida

            If Not mLastPedidoItem Is Nothing Then
                If FaturarItem(mLastPedidoItem) Then
                    mLastPedidoItem.Indice = mIndice
                    mIndice = mIndice + 1
                    mMercadorias.Add(mLastPedidoItem)
                    Me.ListarItens()
                Else
                    Exit Sub
                End If
            End If

        Next

        ' The sale is recalculated even when AbrirCupom is False and the sale is left open.
        Me.CalcularVenda()

        If AbrirCupom Then
            ' The order's items become the billed list, with merged lines and cancelled clones,
            ' before it is closed.
            mVendas.Itens = mMercadorias
            Me.FecharVenda(mVendas, taxaPercentual)
        End If
    End Sub

    ''' <summary>
    ''' Returns the items after position atual, or an empty list when atual is the last index.
    ''' </summary>
    Private Function GetItensRestantes(atual As Integer, itens As List(Of PedidoItem)) As List(Of PedidoItem)
        Dim itensAuxiliar As List(Of PedidoItem) = New List(Of PedidoItem)
        For i As Integer = atual + 1 To itens.Count - 1
            itensAuxiliar.Add(itens(i))
        Next
        Return itensAuxiliar
    End Function


    ''' <summary>
    ''' True only when some given item of the same product has a PrecoBruto differing from mv's net
    ''' Preco and is on promotion; a differing price without promotion still allows merging.
    ''' </summary>
    Private Function DesagruparPreco(mv As PedidoItem, itens As List(Of PedidoItem)) As Boolean

        Dim itensComOutroPreco As List(Of PedidoItem) = (From item As PedidoItem In itens Where item.MercadoriaID = mv.MercadoriaID And item.PrecoBruto <> mv.Preco).ToList

        If itensComOutroPreco.Count = 0 Then
            Return False
        End If

        If itensComOutroPreco.Where(Function(item) item.TemPromocao = True).Count > 0 Then
            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' On OK the serial is always stored, but a zero PrecoVenda keeps the item's current price.
    ''' Cancelling returns False, and an exception is shown to the user and also returns False.
    ''' </summary>
    Private Function ProcessarSerialEdicao(ByRef mv As PedidoItem) As Boolean
        Try
            Dim frmEditarSerial As New frmSerial
            If frmEditarSerial.ShowDialog(Me) = DialogResult.OK Then

                If frmEditarSerial.SerialLocalizada.PrecoVenda <> 0.0 Then
                    mv.PrecoBruto = frmEditarSerial.SerialLocalizada.PrecoVenda
                    mv.Preco = frmEditarSerial.SerialLocalizada.PrecoVenda
                End If

                mv.Serial = frmEditarSerial.SerialLocalizada.Serial
                Return True
            End If
            Return False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    Private Function ProcessarPrecoPorCliente(ByRef mv As PedidoItem) As Boolean
        Try

            ' A client ID of -1 is looked up as client 1, and only the first matching record is
            ' used.
            Dim lista As List(Of Global.Mireria.DataManager.Modelo.ClientePreco) = GetControleClientePreco.BuscarByWhere($"CodigoCliente={IIf(mCliente.ID = -1, 1, mCliente.ID)} AND CodigoMercadoria={mv.MercadoriaID}")

            If lista.Count > 0 Then
                If lista.FirstOrDefault.Preco > 0.0 Then

                    ' The price is also written into the item's Mercadoria.PrecoVenda, not just
                    ' the item.
                    mv.PrecoBruto = lista.FirstOrDefault.Preco
                    mv.Preco = mv.PrecoBruto
                    mv.Mercadoria.PrecoVenda = mv.PrecoBruto

                End If
            End If
            lista = Nothing
            ' Returns True even when no client price exists; only an exception gives False.
            Return True
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False

        End Try
    End Function

    Private Sub CriarAbastecimento()
        ' Runs only in manual fuel-station mode and when mValorTotalItem is nonzero.
        If Not MireriaConfig.Modulos_ModoPostoManual Or mValorTotalItem = 0 Then Exit Sub

        Dim stBico As String = String.Empty

        ' The prompt repeats until a numeric value is entered; an empty or cancelled answer just
        ' asks again.
        While True
            Dim bicoInformado As String = InputBox("Informe o número do bico", "Bico")

            If bicoInformado = String.Empty Then
                Continue While
            Else
                If Not IsNumeric(bicoInformado) Then
                    Continue While
                End If

                stBico = bicoInformado
                Exit While
            End If
        End While

        Dim mBico As PostoBico = (From ff As PostoBico In GetControlePostoBico.BuscarByField("Bico", CType(stBico, Integer)) Select ff).FirstOrDefault

        If mBico Is Nothing Then
            MessageBox.Show("Bico não existe ou o combustivel informado não está configurado para o bico.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' The message is shown first, then the exception ends the sub, so no pump fill is set
            ' and no item is searched.
            Throw New Exception("Bico não existe ou o combustivel informado não está configurado para o bico.")
        End If

        Dim mAbastecimento As PostoAbastecimento = New PostoAbastecimento

        mAbastecimento.Bico = mBico.Bico
        mAbastecimento.CodigoMercadoria = mBico.CodigoMercadoria
        mAbastecimento.Bomba = mBico.Bomba
        mAbastecimento.Volume = 0

        ' Setting mAbast is what ValidarItemVendidoPosto checks before letting a fuel product
        ' through.
        Me.mAbast = mAbastecimento

        txtCodigo.Text = mBico.CodigoMercadoria

        ' Simulates Enter on the code box so the nozzle's product goes through the normal item
        ' search.
        PesquisarItem(New System.Windows.Forms.KeyEventArgs(Keys.Enter), False)
    End Sub

    Private Sub ValidarItemVendidoPosto(codigo As String)
        If Not MireriaConfig.Modulos_ModoPostoManual Then Exit Sub

        If Not IsNumeric(codigo) Then
            Exit Sub
        End If

        Try
            ' A code linked to any nozzle is refused while no pump fill is set, and the code box
            ' is cleared before throwing.
            If (GetControlePostoBico.BuscarByField("CodigoMercadoria", CType(codigo, Long))).Count <> 0 And Me.mAbast Is Nothing Then
                Me.txtCodigo.Text = String.Empty
                Throw New Exception("Esta mercadoria é um combustível. Necessário informar o Bico de abastecimento.")
            End If
        Catch ex As OverflowException

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Returns True to block the key. For example, with t = "12,5" a second comma is blocked;
    ''' digits, Enter, * and Backspace pass, and a period is always blocked.
    ''' </summary>
    Private Function BloquerDigitacao(ByVal e As System.Windows.Forms.KeyPressEventArgs, Optional ByVal t As String = "") As Boolean
        'Aceita apenas uma virgula, usado para preço.
        If CType(e.KeyChar, String) = "," And t.Contains(",") Then Return True
        If CType(e.KeyChar, String) = "," Then Return False
        If e.KeyChar = "."c Then Return True

        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                Return False
            Case "*"c
                Return False
            Case "."c
                Return False
            Case ChrW(Keys.Back)
                Return False
            Case "0"c To "9"c
                Return False
            Case Else
                Return True
        End Select
    End Function

    '''<summary>
    '''Realizado toda listagem de itens, cancelados remontando o estrato.
    '''</summary>
    Public Sub ListarItens(Optional ByVal ItemCancelado As String = Nothing)
        ' In VB an empty string equals Nothing, so only a non-empty argument rebuilds the list
        ' through ListarItensCancelarItens.
        If ItemCancelado <> Nothing Then
            Me.ListarItensCancelarItens()
            AtualizarRecetuario()
        Else
            If Mercadorias.Count = 0 Then Exit Sub
            ' Only the last item is drawn, so callers must call this after each Add to keep the
            ' view in step.
            Dim mLast As PedidoItem = Mercadorias.Last
            Dim mCorMercadoria As Color = Color.Black
            ' Active promotional items are drawn in green.
            If Not mLast.Cancelado And mLast.TemPromocao Then mCorMercadoria = Color.Green

            Dim itm As ListViewItem = New ListViewItem

            Dim descricao As New StringBuilder
            ' Indice 7 is shown as "0007" padded to six characters.
            descricao.Append(Format(mLast.Indice, "0000").PadRight(6))
            descricao.Append(IIf(mLast.Mercadoria.Referencia IsNot Nothing,
                              mLast.Mercadoria.Referencia,
                              "").PadRight(6) & Space(6))

            descricao.Append(mLast.DescricaoItem.PadRight(6) + Space(5))
            descricao.Append(mLast.Mercadoria.AliquotaCodigo)

            descricao.Append(IIf(mLast.Cancelado, "**CANCELADO**", String.Empty))
            itm.Text = descricao.ToString
            itm.ForeColor = mCorMercadoria
            Me.lvwMercadorias.Items.Add(itm)


            ' The second row shows quantity and price with three decimals and the total with two,
            ' e.g. 2 x 3.5 gives 2.000 X 3.500 = 7.00, formatted in the current culture.
            Dim linhaQuantidade As String = String.Empty.PadRight(20) + mLast.Mercadoria.Unidade + String.Empty.PadRight(10) + String.Format("{0:F3}", mLast.Quantidade) + " X " + String.Format("{0:F3}", mLast.Preco) + " = " + String.Format("{0:F2}", mLast.Total)
            itm = New ListViewItem
            itm.Text = linhaQuantidade
            itm.ForeColor = mCorMercadoria
            Me.lvwMercadorias.Items.Add(itm)

            ' A blank row separates items, so each item takes three rows.
            itm = New ListViewItem
            itm.Text = ""
            itm.ForeColor = mCorMercadoria
            Me.lvwMercadorias.Items.Add(itm)

            AtualizarRecetuario()
            AtualizarLegendaCombo()
            Me.CalcularVenda()

            ' Scrolls to the newest row.
            Me.lvwMercadorias.EnsureVisible(Me.lvwMercadorias.Items.Count - 1)
            Me.lvwMercadorias.Update()
        End If
    End Sub

    Private Sub AtualizarLegendaCombo()
        Dim itensUnFracionados As List(Of PedidoItem) = (From f As PedidoItem In Mercadorias Where Not f.Cancelado).ToList

        ' The legend panel shows when any active item has accompaniments, asks for extras or has a
        ' print sector.
        If (From f As PedidoItem In itensUnFracionados Where f.Mercadoria.TemAcompanhamento Or f.Mercadoria.PerguntarAdicional Or GerenciadorSetoresImpressao.PossuiSetorImpressao(f.Mercadoria)).Count > 0 Then
            pnLegendas.Visible = True
        Else
            pnLegendas.Visible = False
        End If
    End Sub

    Private Sub AtualizarRecetuario()
        ' The prescription warning exists only in the FARMACIA module.
        If String.IsNullOrEmpty(moduloApp) Then Return

        If moduloApp <> "FARMACIA" Then Return
        If Mercadorias Is Nothing Then Return
        If Mercadorias.Count = 0 Then Return

        ' Items of therapeutic class 1 or 2 need a prescription, and cancelled ones are dropped
        ' next.
        Dim itensReceituario As List(Of PedidoItem) = (From f As PedidoItem In Mercadorias Where f.Mercadoria.ClasseTerapeutica = 1 Or f.Mercadoria.ClasseTerapeutica = 2).ToList
        itensReceituario = (From f As PedidoItem In itensReceituario Where Not f.Cancelado).ToList

        If itensReceituario.Count > 0 Then
            ' Row 1 height 40 shows the warning row; 0 hides it.
            TableLayoutPanelItens.RowStyles(1).Height = 40


            lbAvisoReceituarioLegenda.Text = GetMensagemReceiturario(itensReceituario)
        Else
            TableLayoutPanelItens.RowStyles(1).Height = 0
        End If
    End Sub

    Private Function GetMensagemReceiturario(mercadoriasReceituario As List(Of PedidoItem)) As String
        ' With several items the indices are joined with " e ", e.g. items 2, 5 and 7 give "ITENS
        ' 2 e 5 e 7".
        If mercadoriasReceituario.Count > 1 Then

            Dim itens As String
            For Each mer As PedidoItem In mercadoriasReceituario
                If Not String.IsNullOrEmpty(itens) Then
                    itens += String.Format(" e {0}", mer.Indice)
                Else
                    itens += mer.Indice
                End If
            Next

            Return String.Format("SOLICITAR RECEITUÁRIO PARA OS ITENS {0}. ", itens)
        Else

            ' Reached with exactly one item, since the caller only calls this when the list is
            ' non-empty.
            Return String.Format("SOLICITAR RECEITUÁRIO PARA O ITEM {0}.", mercadoriasReceituario.First.Indice)
        End If

    End Function
#End Region

End Class
