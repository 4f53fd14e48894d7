' Option Compare Text makes the string = and <> tests below ignore case. This code works out the
' cash-sale totals, reads product codes and scale labels, and restyles the list view rows that
' show the sale's items. Each item takes three rows in a row, starting at 3 × Indice − 3. The
' row-index helpers and the three restyling routines all use that layout, and each restyling
' routine ends by calling CalcularVenda. FormatarCodigo sets the typed-code flag and the scale
' quantity that FormatarQuantidade and CalcularQuebraDecimal read later, so it has to run first
' for each code.
Option Compare Text

Imports Mireria.DataManager.Modelo
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Modelos.Tipos
Imports CalraRio.Mireria.Serializacao.Binaria

Partial Public Class frmVendasCaixa
    Inherits System.Windows.Forms.Form

    Private Sub ListarItensBonificarItens()
        ' Only items that are not cancelled are checked. A promotional item gets its first two
        ' rows in green, and its third row is left as it is.
        Dim itens = Mercadorias.Where(Function(i) (i.Cancelado = False)).ToList
        For Each item In itens
            Dim lviItem As New ListViewItem

            ' This is 3 × Indice − 3, so Indice 2 gives row 3.
            Dim numeroLinha As Integer = item.Indice + ((item.Indice * 2) - 3)
            If item.Mercadoria.EmPromocao Then
                Me.lvwMercadorias.Items(numeroLinha).ForeColor = Color.Green
                Me.lvwMercadorias.Items(numeroLinha + 1).ForeColor = Color.Green
            End If
        Next
        ' Totals are recalculated after the rows are restyled, as in the other two restyling
        ' routines.
        CalcularVenda()
    End Sub

    Private Sub ListarItensCancelarItens()

        ' Only cancelled items are restyled here. Their rows turn red and struck out, and they
        ' stay in the list.
        Dim itens = (From i In Mercadorias.Where(Function(i) (i.Cancelado))
                    Select i).ToList

        For Each item In itens
            Dim tamanhoLetra As New Font("Tahoma", 9.75, FontStyle.Strikeout)
            ' The first row's text is rebuilt with the index padded to four digits, so Indice 7
            ' gives "0007". The " **CANCELADO**" mark goes after the tax code.
            Dim descricaoProduto = Format(item.Indice, "0000").PadRight(6) _
                & item.Mercadoria.Referencia.PadRight(6) _
                & Space(6) & item.Mercadoria.Descricao.PadRight(6) _
                & Space(5) & item.Mercadoria.AliquotaCodigo & " **CANCELADO**"
            Dim numeroLinha As Integer = GetIndiceListView(item)

            Me.lvwMercadorias.Items(numeroLinha).Text = descricaoProduto
            Me.lvwMercadorias.Items(numeroLinha).ForeColor = Color.Red
            Me.lvwMercadorias.Items(numeroLinha).Font = tamanhoLetra

            numeroLinha += 1

            Me.lvwMercadorias.Items(numeroLinha).ForeColor = Color.Red
            Me.lvwMercadorias.Items(numeroLinha).Font = tamanhoLetra


            numeroLinha += 1


            ' The third row is struck out only when it has text, so a blank spacer row keeps its
            ' normal style.
            If Not "".Equals(Me.lvwMercadorias.Items(numeroLinha).Text) Then
                Me.lvwMercadorias.Items(numeroLinha).ForeColor = Color.Red
                Me.lvwMercadorias.Items(numeroLinha).Font = tamanhoLetra
            End If

        Next
        CalcularVenda()
    End Sub

    ''' <summary>
    ''' This maps an item to its first row. Indice 1 gives row 0, and Indice 4 gives 4 + 8 − 3 = 9.
    ''' </summary>
    Private Shared Function GetIndiceListView(mercadoriaCancelada As PedidoItem) As Integer
        Return mercadoriaCancelada.Indice + ((mercadoriaCancelada.Indice * 2) - 3)
    End Function

    ''' <summary>
    ''' This reverses GetIndiceListView, so a selected row can be turned back into the item it
    ''' belongs to.
    ''' </summary>
    Private Function GetItemByIndiceListView(indiceListView As Integer) As PedidoItem
        Dim selectedIndexListView As Integer = indiceListView
        Dim item As Integer
        ' The third row of an item (2, 5, 8, ...) maps to 0. That matches no item unless one has
        ' Indice 0, in which case FirstOrDefault returns Nothing.
        If (selectedIndexListView Mod 3) = 2 Then
            item = 0
        Else
            ' The first and second rows both round to the same item. Row 3 gives 3/3 + 1 = 2, and
            ' row 4 gives 4/3 + 1 ≈ 2.33, which rounds to 2.
            item = CType(Math.Round((selectedIndexListView / 3) + 1), Integer)
        End If

        Return Mercadorias.Where(Function(i) (i.Indice) = (item)).FirstOrDefault
    End Function

    ''' <summary>
    ''' This is the same row-to-item mapping applied to an array, with one output for each input. An
    ''' empty input gives an empty array, because output(-1) declares no elements.
    ''' </summary>
    Public Shared Function GetOutputValues(ByVal input() As Integer) As Integer()
        Dim output(input.Length - 1) As Integer

        For i As Integer = 0 To input.Length - 1
            If (input(i) Mod 3) = 2 Then
                output(i) = 0
            Else
                output(i) = CInt((input(i) / 3) + 1)
            End If
        Next

        Return output

    End Function

    Private Sub ListarItensDescontarItens()

        ' Every item with a non-zero discount is picked, cancelled or not. A negative DescontoItem
        ' is also included.
        Dim itens = (From i In Mercadorias.Where(Function(i) i.DescontoItem <> 0)
        Select i).ToList
        For Each item In itens
            Dim lviItem As New ListViewItem
            ' This points at the item's third row, 3 × Indice − 1. Indice 2 gives row 5, so rows 3
            ' and 4 are recoloured.
            Dim numeroLinha As Integer = item.Indice + ((item.Indice * 2) - 1)
            Dim vCorDesconto As Color = Color.Black
            Dim porcentagem As String = ""

            ' A negative DescontoItem leaves the colour black and the third row empty. A positive
            ' one writes, for example, "(Desconto no item de R$ 1.50)".
            If item.DescontoItem > 0 Then
                vCorDesconto = Color.Green
                porcentagem = String.Format("(Desconto no item de R$ {0})", String.Format("{0:F2}", item.DescontoItem))
            End If

            Me.lvwMercadorias.Items(numeroLinha - 2).ForeColor = vCorDesconto
            Me.lvwMercadorias.Items(numeroLinha - 1).ForeColor = vCorDesconto

            lviItem.Text = porcentagem
            lviItem.ForeColor = vCorDesconto
            lviItem.Font = New Font("Tahoma", 9.75, FontStyle.Bold)

            ' Removing the row and inserting the new one at the same position keeps the row count
            ' the same, so the three-row positions of every other item still hold.
            Me.lvwMercadorias.Items.RemoveAt(numeroLinha)
            Me.lvwMercadorias.Items.Insert(numeroLinha, lviItem)
        Next
        CalcularVenda()

    End Sub

    Private Sub CalcularVenda()

        Dim totalVenda, linhaVolume, linhaDesconto As Decimal

        ' Cancelled items are left out of the total, the volume and the discount.
        For Each item In Mercadorias.Where(Function(i) (Not i.Cancelado)).Select(Function(i) i)
            totalVenda += item.Total
            linhaVolume += item.Quantidade
            ' Discounts are added up only for items with no percentage surcharge.
            If item.AcrescimoPercentual = 0 Then
                linhaDesconto += item.DescontoItem
            End If
        Next

        ' ValorVenda is already net of discounts, so the gross merchandise total is ValorVenda +
        ' linhaDesconto. Items of 10.00 and 5.50 with a 1.00 discount show a total of 15.50 and
        ' merchandise of 16.50.
        ValorVenda = Convert.ToDouble(Math.Round(totalVenda, 2, MidpointRounding.AwayFromZero))

        Me.txtTotal.Text = String.Format("{0:N2}", ValorVenda)
        Me.txtVolumes.Text = String.Format("{0:F3}", linhaVolume)
        Me.txtTotal2.Text = String.Format("Total Mercadorias (R$): {0:N2}", ValorVenda + linhaDesconto)
        Me.txtVolumes2.Text = String.Format("Volumes: {0:F3}", linhaVolume)
        Me.txtSubTotal.Text = String.Format("SubTotal (R$): {0:N2}", ValorVenda)

        Me.txtLateralValorMercadorias.Text = String.Format("{0:N2}", ValorVenda + linhaDesconto)

        ' A negative sum is shown as an Acréscimo with its sign flipped in the main box. The side
        ' box keeps the signed value.
        If linhaDesconto >= 0 Then
            Me.txtTotalDesconto.Text = String.Format("Desconto (R$): {0:N2}", linhaDesconto)
            Me.txtLateralValorDescontos.Text = String.Format("{0:N2}", linhaDesconto)
        Else
            Me.txtTotalDesconto.Text = String.Format("Acréscimo (R$): {0:N2}", (linhaDesconto * -1))
            Me.txtLateralValorDescontos.Text = String.Format("{0:N2}", linhaDesconto)
        End If

        ' When NFC-e is on, the items and the customer are saved on every recalculation, unless
        ' mNaoSerializar suppresses it.
        If MireriaConfig.NFCe_Ativado Then
            If (mNaoSerializar) Then

            Else
                Serializador.Salvar(Mercadorias)
                Serializador.Salvar(mCliente)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This returns the quantity to sell, based on how FormatarCodigo last read the code.
    ''' </summary>
    Private Function FormatarQuantidade(preco As Decimal) As Decimal
        If Me.mCodigoDigitado Then
            ' A pending total amount is used once. It is cleared before the calculation, so the
            ' next item falls back to the scale or typed quantity.
            If (Me.mValorTotalItem <> 0) And (preco > 0) Then
                Dim lValorItem As Decimal
                lValorItem = Me.mValorTotalItem
                Me.mValorTotalItem = 0
                Return CalcularQuantidadeCombustivel(preco, lValorItem)
            Else
                Return Me.mQuantidadeBalanca
            End If
        Else
            ' On a value-type label, mQuantidadeBalanca holds the price. A 12.50 label at 25.00
            ' per unit gives 0.500, and the label price is kept in mPrecoBalanca.
            If (MireriaConfig.Vendas_TipoEtiquetaBalanca = TipoEtiquetaBalanca.Valor) Then
                Me.mPrecoBalanca = Me.mQuantidadeBalanca

                Dim resultado As Decimal = (Me.mQuantidadeBalanca / preco)
                resultado = Math.Round(resultado, 3)
                Return resultado
            Else
                Return Me.mQuantidadeBalanca
            End If
        End If
    End Function

    ''' <summary>
    ''' This finds a quantity with three decimals whose cost, truncated to cents, is not more than
    ''' valorTotal. For 10.00 at 60.00 it starts at 0.167, which costs 10.02, and drops to 0.165,
    ''' which costs 9.90.
    ''' </summary>
    Private Function CalcularQuantidadeCombustivel(preco As Decimal, valorTotal As Decimal) As Decimal
        Dim vQtdEstimada As Decimal
        Dim vTotalEstimado As Decimal

        ' The string format rounds the first estimate to three decimals. Rounding up can push the
        ' cost past valorTotal.
        vQtdEstimada = (valorTotal / preco).ToString("0.000")
        vTotalEstimado = Math.Truncate(vQtdEstimada * preco * 100) / 100

        ' Each pass lowers the quantity by a tenth of the overshoot and truncates it again. The
        ' overshoot is at least 0.01, so each pass lowers the quantity by at least 0.001, which
        ' lets the loop finish.
        Do While (vTotalEstimado > valorTotal)
            Dim vDifTotal As Decimal = (valorTotal - vTotalEstimado)

            If (valorTotal > vTotalEstimado) Then
                vQtdEstimada += (Math.Abs(vDifTotal) / 10)
            Else
                vQtdEstimada -= (Math.Abs(vDifTotal) / 10)
            End If

            vQtdEstimada = Math.Truncate(vQtdEstimada * 1000) / 1000

            vTotalEstimado = Math.Truncate(vQtdEstimada * preco * 100) / 100

        Loop

        Return vQtdEstimada

    End Function

    ''' <summary>
    ''' This returns the product code to look up, and sets the typed-code flag, the scale flags and
    ''' mQuantidadeBalanca along the way.
    ''' </summary>
    Private Function FormatarCodigo(codigo As String) As String
        If Not String.IsNullOrEmpty(codigo) Then
            ' Example of a 14-digit label: "20012340012505" gives product 1234 (characters 2 to 7)
            ' and quantity 001250 / 1000 = 1.25. The leading zeros are lost when the code becomes
            ' an Integer.
            If (codigo.Substring(0, 1) = "2") And (codigo.Length = 14) And MireriaConfig.Vendas_UsarCodigo14Digitos Then
                Me.mCodigoDigitado = True
                Me._etiquetaBalanca = True
                Me.mQuantidadeBalanca = CType(codigo.Substring(7, 6), Decimal) / 1000
                Return CType(codigo.Substring(1, 6), Integer)
            Else
                ' These are typed codes: a code not starting with "2", any code when the scale is
                ' off, or a code starting with "2" that is shorter than 13. The quantity comes
                ' from the quantity box.
                If (codigo.Substring(0, 1) <> "2") Or Not MireriaConfig.Vendas_UsarBalanca Or (Len(codigo) < 13 And codigo.Substring(0, 1) = "2") Then
                    Me.mCodigoDigitado = True
                    Me.mQuantidadeBalanca = Me.txtQuantidade.Text
                    Return codigo
                Else
                    ' A 13-digit scale label. Characters 8 to 12 hold the weight (÷1000) or the
                    ' value (÷100), and the 13th character is not read.
                    If (codigo.Substring(0, 1) = "2") And MireriaConfig.Vendas_UsarBalanca And codigo.Length = 13 Then
                        Me.mCodigoDigitado = False
                        Me._etiquetaBalanca = True
                        Me._usuarioAlterouQuantidade = True
                        ' The configured code length decides how many digits after the leading "2"
                        ' form the product. With length 5, "2012340012507" gives product 1234 and
                        ' quantity 1.25 for a weight label.
                        If MireriaConfig.Vendas_TamanhoCodigoBalanca = 4 Then
                            Me.mQuantidadeBalanca = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(codigo, 12), 5) / IIf(MireriaConfig.Vendas_TipoEtiquetaBalanca = TipoEtiquetaBalanca.Peso, 1000, 100)
                            Dim codigoproduto As Integer = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(codigo, 5), 4)
                            Return codigoproduto
                        ElseIf MireriaConfig.Vendas_TamanhoCodigoBalanca = 5 Then
                            Me.mQuantidadeBalanca = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(codigo, 12), 5) / IIf(MireriaConfig.Vendas_TipoEtiquetaBalanca = TipoEtiquetaBalanca.Peso, 1000, 100)
                            Dim codigoproduto As Integer = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(codigo, 6), 5)
                            Return codigoproduto
                        Else
                            Me.mQuantidadeBalanca = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(codigo, 12), 5) / IIf(MireriaConfig.Vendas_TipoEtiquetaBalanca = TipoEtiquetaBalanca.Peso, 1000, 100)
                            Dim codigoproduto As Integer = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(codigo, 7), 6)
                            Return codigoproduto
                        End If

                    Else
                        ' Any other code starting with "2", such as one of 14 digits when the
                        ' 14-digit option is off, is returned unchanged and leaves the flags and
                        ' quantity as they were.
                        Return codigo
                    End If
                End If
            End If
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' This returns True when cutting the cost at cents, rather than rounding it, gives a different
    ''' value.
    ''' </summary>
    Private Function CalcularQuebraDecimal(precoBalanca As Decimal, quantidade As Decimal, precoMercadoria As Decimal) As Boolean
        Dim total As Decimal = (precoMercadoria * quantidade)
        Dim inteiros As Decimal = Math.Truncate(total)
        Dim decimais As Decimal = ((total - inteiros) * 100)
        decimais = Math.Truncate(decimais)
        total = inteiros + (decimais / 100)
        If Me.mCodigoDigitado Then
            ' For typed codes, the rounded cost is compared with the truncated cost. 3.99 × 1.255
            ' = 5.00745 rounds to 5.01 but truncates to 5.00, so the result is True.
            If Math.Round((precoMercadoria * quantidade), 2) <> total Then
                Return True
            Else
                Return False
            End If
        Else
            ' For scale labels, the price read from the label is compared with the truncated cost.
            If precoBalanca <> total Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' This rewrites the control's text with two decimals. An empty box or a lone "," becomes 0;
    ''' any other text is converted to Double by Visual Basic's implicit conversion.
    ''' </summary>
    Private Sub FormatarValorNumerico(txtNomeControle As Windows.Forms.Control)
        Dim valor As Double
        If txtNomeControle.Text = String.Empty Then
            valor = 0
        Else
            If txtNomeControle.Text = "," Then
                valor = 0.0
            Else
                valor = txtNomeControle.Text
            End If
        End If

        txtNomeControle.Text = String.Format("{0:N2}", valor)
    End Sub
End Class
