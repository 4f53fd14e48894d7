' A customer picks at most one loyalty coupon to apply to an order, and the dialog reports the
' choice back through DialogResult. The constructor stores the customer, code, order and coupon
' list. Load fills the customer fields and builds a grid of coupons, each marked available or not
' against the order total. Clicking the image column toggles a single selection, and the selected
' coupon drives the totals panel. Avancar then returns OK or Ignore, and the caller reads the
' coupon from GetCupomSelecionado. Option Compare Text makes every string comparison below,
' including the Situação and id matches, case-insensitive.
Option Compare Text

Imports AlrarelQueroBonus.Model
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.Visao

Public Class frmQueroBonusSelecionarCupom

    ''' <summary>
    ''' All fields must be set here, because Load, Paint and the grid handlers read them without
    ''' null checks.
    ''' </summary>
    Public Sub New(cliente As CustomerInfo, code As String, pedido As Pedido, listaCupoms As List(Of CustomerCoupon))

        ' Chamada necessária pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        Me.cliente = cliente
        Me.code = code
        ' A non-empty code turns on the extra step (PIN entry), which changes both the Load labels
        ' and the lines drawn in Paint.
        If Not String.IsNullOrEmpty(code) Then
            possuiPassoDois = True
        End If
        Me.pedido = pedido
        Me.listaCupoms = listaCupoms
    End Sub

    Private cliente As CustomerInfo
    Private code As String
    Private listaCupoms As List(Of CustomerCoupon)
    Private cupomSelecionado As CustomerCoupon
    Private pedido As Pedido
    Private Const DISPONIVEL As String = "Disponível"
    Private Const INDISPONIVEL As String = "Indisponível"
    Private possuiPassoDois As Boolean
    ''' <summary>
    ''' The table gets its columns in CarregarCupons, so that method must run only once; adding a
    ''' column name a second time throws.
    ''' </summary>
    Dim dt As New DataTable()

    ''' <summary>
    ''' Nothing until an available coupon is selected, and Nothing again after it is deselected or
    ''' an unavailable row is clicked.
    ''' </summary>
    Public ReadOnly Property GetCupomSelecionado() As CustomerCoupon
        Get
            Return cupomSelecionado
        End Get
    End Property


    Private Sub frmQueroBonusSelecionarCupom_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Tratamento para informar que não existe passo 02, caso o cliente não possua cartão fidelidade
        If possuiPassoDois = False Then
            lblPassoDois.Visible = False
            lblInformarPIN.Visible = False
            imgPassoDois.Visible = False
            ' Without the PIN step, the third step is shown as the second.
            lblPassoTres.Text = "Passo 2"
        End If
        CarregarCliente()
        CarregarCupons()
    End Sub

    Private Sub CarregarCliente()
        txtNomeCliente.Text = cliente.Name
        txtCGC.Text = cliente.Cpf
        txtTelefone.Text = String.Format("({0}) {1}", cliente.PhoneDdd, cliente.PhoneNumber)
    End Sub

    Private Sub CarregarCupons()

        ' Column order must match the object array passed to LoadDataRow, and "Usar Cupom" must
        ' stay at index 0 because CellClick tests ColumnIndex 0. The hidden boolean column holds
        ' the selection state, since the image alone cannot be compared.
        dt.Columns.Add("Usar Cupom", GetType(Image))
        dt.Columns.Add("UsarCupomSelecionado", GetType(Boolean))
        dt.Columns.Add("Validade do Cupom")
        dt.Columns.Add("Pedido Mínimo")
        dt.Columns.Add("Valor do Cupom")
        dt.Columns.Add("Situação")
        dt.Columns.Add("id")
        For Each cupom As CustomerCoupon In listaCupoms  ' Cupons Elegíveis
            ' Both amounts are read through .Value, so each coupon must carry them. N2 formats
            ' with two decimals in the current culture, so a value of 15 shows as "R$ 15,00" under
            ' pt-BR.
            Dim val_cupom As New Decimal(cupom.MinOrderValue.Value)
            Dim val_cp As New Decimal(cupom.Value.Value)
            dt.LoadDataRow(New Object() {My.Resources.Resources.radioButtonUnSel, False, Format(cupom.DueDate, "dd/MM/yyyy"), String.Format("R$ {0}", val_cupom.ToString("N2")), String.Format("R$ {0}", val_cp.ToString("N2")), GetDisponibilidade(cupom, pedido), cupom.Id}, False)

        Next
        ' The grid generates its columns from the table, so the names used below must match the
        ' names added above.
        dgCupons.DataSource = dt.DefaultView
        dgCupons.Columns("Usar Cupom").Width = 75
        dgCupons.Columns("UsarCupomSelecionado").Visible = False
        dgCupons.Columns("id").Visible = False
        With dgCupons.Columns("Validade do Cupom")
            .Width = 125
            .ReadOnly = True
        End With
        With dgCupons.Columns("Pedido Mínimo")
            .Width = 105
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .ReadOnly = True
        End With
        With dgCupons.Columns("Valor do Cupom")
            .Width = 105
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .ReadOnly = True
        End With
        With dgCupons.Columns("Situação")
            .Width = 70
            .ReadOnly = True
        End With
    End Sub

    Private Function GetDisponibilidade(cupom As CustomerCoupon, pedido As Pedido) As String
        ' A minimum equal to the total counts as available. For example, a minimum of 50 against a
        ' total of 49.90 gives Indisponível.
        If cupom.MinOrderValue <= pedido.ValorTotal Then
            Return DISPONIVEL
        Else
            Return INDISPONIVEL
        End If
    End Function

    Private Sub dgCupons_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgCupons.CellClick
        ' A click on the header row has RowIndex -1.
        If e.RowIndex = -1 Then
            Return
        End If

        With dgCupons
            If .CurrentCell.ColumnIndex.Equals(0) Then
                If (.CurrentCell IsNot Nothing) AndAlso (.CurrentCell.Value) IsNot Nothing Then
                    ' Every row except the clicked one is reset, so at most one row stays marked.
                    ' The clicked row flips its hidden flag, so a second click on the same row
                    ' deselects it.
                    For row As Integer = 0 To .RowCount - 1
                        If e.RowIndex <> row Then
                            'marcar=todos como Desmarcado
                            .Rows(row).Cells(e.ColumnIndex).Value = My.Resources.Resources.radioButtonUnSel
                            .Rows(row).Cells("UsarCupomSelecionado").Value = False
                        Else
                            ' verificar se pode selecionar
                            If .Rows(row).Cells("Situação").Value = DISPONIVEL Then
                                Dim usarCupom = Not .Rows(row).Cells("UsarCupomSelecionado").Value
                                .Rows(row).Cells("UsarCupomSelecionado").Value = usarCupom
                                If usarCupom Then
                                    .Rows(row).Cells(e.ColumnIndex).Value = My.Resources.Resources.radioButtonSel
                                    CarregarCupomSelecionado(.Rows(row).Cells("id").Value)
                                Else
                                    .Rows(row).Cells(e.ColumnIndex).Value = My.Resources.Resources.radioButtonUnSel
                                    LimparCupomSelecionado()
                                End If
                            Else
                                ' The other rows were already reset in this loop, so clicking an
                                ' unavailable row leaves nothing selected.
                                LimparCupomSelecionado()
                            End If
                        End If
                    Next
                End If
            End If
        End With
    End Sub


    Private Sub CarregarCupomSelecionado(id As String)
        ' The id cell holds text, so the match is against Id.ToString(). For a subtotal of 200 and
        ' a coupon of 15, the panel shows a maximum discount of 20 (10% of the subtotal) and a
        ' total of 185. Here the maximum is only displayed, never checked against the coupon.
        cupomSelecionado = listaCupoms.Where(Function(e) e.Id.ToString() = id).FirstOrDefault()
        Dim valor_selecionado As New Decimal(cupomSelecionado.Value.Value)
        Dim subtotal As Decimal = pedido.ValorSubTotal
        Dim desconto_maximo As New Decimal(pedido.ValorSubTotal * 0.1)
        Dim total_venda As New Decimal((pedido.ValorSubTotal - cupomSelecionado.Value).Value)
        txtValorSelecionado.Text = String.Format("R$ {0}", valor_selecionado.ToString("N2"))
        txtSubTotal.Text = String.Format("R$ {0}", subtotal.ToString("N2"))
        txtDescontoMaximo.Text = String.Format("R$ {0}", desconto_maximo.ToString("N2"))
        txtTotalVenda.Text = String.Format("R$ {0}", total_venda.ToString("N2"))
    End Sub

    Private Sub LimparCupomSelecionado()
        txtValorSelecionado.Text = ""
        txtSubTotal.Text = ""
        txtDescontoMaximo.Text = ""
        txtTotalVenda.Text = ""
        ' Clearing the coupon makes Avancar return Ignore.
        cupomSelecionado = Nothing
    End Sub

    Private Sub dgCupons_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgCupons.CellFormatting
        If dgCupons.Columns(e.ColumnIndex).Name = "Situação" Then
            ' Colors the availability text: green for Disponível, red for anything else.
            If e.Value.ToString = DISPONIVEL Then
                e.CellStyle.ForeColor = Drawing.Color.Green
            Else
                e.CellStyle.ForeColor = Drawing.Color.Red
            End If
        End If
    End Sub

    ''' <summary>
    ''' This runs on every repaint and uses fixed coordinates, so moving controls in the designer
    ''' needs matching changes here. It draws two green step connectors when the PIN step exists,
    ''' and one longer connector otherwise.
    ''' </summary>
    Private Sub frmQueroBonusSelecionarCupom_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        UtilVisao.DesenharRetangulo(tbDadosCliente, e, Nothing)
        UtilVisao.DesenharRetangulo(tbTotalizador, e, Nothing)
        'linha
        UtilVisao.DesenharLinha(21, 150, 485, Drawing.Color.LightGray, 1, False, e)
        ' linhas
        If possuiPassoDois Then
            UtilVisao.DesenharLinha(70, 85, 140, Drawing.Color.Green, 4, True, e)
            UtilVisao.DesenharLinha(280, 85, 140, Drawing.Color.Green, 4, True, e)
        Else
            UtilVisao.DesenharLinha(70, 85, 350, Drawing.Color.Green, 4, True, e)
        End If
        'linha
        UtilVisao.DesenharLinha(21, 530, 485, Drawing.Color.LightGray, 1, False, e)

    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' For a form shown modally, Close leaves DialogResult as Cancel, which the caller can tell
        ' apart from OK and Ignore.
        Me.Close()
    End Sub

    Private Sub btnAvancar_Click(sender As Object, e As EventArgs) Handles btnAvancar.Click
        Avancar()
    End Sub


    ''' <summary>
    ''' Setting DialogResult on a modal form closes it. Ignore means no coupon was chosen, and OK
    ''' means GetCupomSelecionado holds one.
    ''' </summary>
    Private Sub Avancar()

        If cupomSelecionado Is Nothing Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub frmQueroBonusSelecionarCupom_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' F1 acts as a shortcut for the Avançar button.
        If e.KeyCode = Keys.F1 Then
            Avancar()
        End If
    End Sub

End Class
