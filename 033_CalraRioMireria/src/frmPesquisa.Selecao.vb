' Backs a merchandise search dialog: keys pressed in the filter boxes run the filters, refresh the
' price, description and promotion labels from the current grid row, and F1 on a one-row grid
' stores the row's item ID and closes the form with OK. Each step chooses between dgvGrade and
' dgvMercadorias by the Modulos_PesquisaNaGrade setting, and reads columns with a "Grade" suffix
' in the first. The two data controllers and the general configuration are created on first use
' and then reused. Option Compare Text makes the string comparisons here case-insensitive, so a
' table of "a" matches "A".
Option Compare Text

Imports Mireria
Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Controle
Imports Mireria.Configuracao.Enuns
Imports System.Data.SqlClient
Imports Mireria.DataManager.Util

Partial Public Class frmPesquisa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chains to the parameterless constructor so the controls exist before the price table is
    ''' stored. Tabela picks the price column: "PrecoA" or "A" picks VendaA, and so on; any other
    ''' value, or none, shows PrecoVendaMercadoria.
    ''' </summary>
    Sub New(ByVal Tabela As String)

        Me.New()

        mTabela = Tabela

    End Sub


#Region "Propriedades"


    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' When False, F1 on a one-row grid leaves the form open and stores nothing, so the dialog can
    ''' be used for browsing only.
    ''' </summary>
    Property LancarItemNaVenda As Boolean

    ''' <summary>
    ''' Set only by the F1 selection in MoverFoco, at the same moment and to the same value as
    ''' Codigo.
    ''' </summary>
    Public ReadOnly Property IDMercadoriaSelecionada As String
        Get
            Return mIdMercadoria
        End Get
    End Property

    Public ReadOnly Property Codigo() As String
        Get
            Return mCodigo
        End Get
    End Property

    Public ReadOnly Property Descricao() As String
        Get
            Return mDescricao
        End Get
    End Property

    Public ReadOnly Property ConfiguracaoGeral As ConfiguracaoGeral
        Get
            If mConfiguracaoGeral Is Nothing Then
                ' Cached after the first successful read. FirstOrDefault yields Nothing when no
                ' record exists, and then every later read queries again.
                mConfiguracaoGeral = ControleFactory(Of ConfiguracaoGeral).GetLocal().BuscarTodos().FirstOrDefault()
            End If

            Return mConfiguracaoGeral
        End Get
    End Property
#End Region

#Region "Metodos Privados"
    ''' <summary>
    ''' Builds the controller on the first call, using the local connection string for the
    ''' configured server type, and returns the same instance afterwards.
    ''' </summary>
    Private Function GetControleMercadoriasLojas() As ControleMercadoriaLoja
        If mControleMercadoriaLoja Is Nothing Then
            Dim strConexao = StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, TipoLocal.Local)
            mControleMercadoriaLoja = New ControleMercadoriaLoja(strConexao)
        End If
        Return mControleMercadoriaLoja
    End Function

    ''' <summary>
    ''' Uses the same lazy pattern, but also sets Local and Servidor on the new instance.
    ''' AtualizarInformacoesPromocaoCombo loads each product through it.
    ''' </summary>
    Private Function GetControleMercadoria() As ControleMercadoria
        If mControleMercadoria Is Nothing Then
            Dim strConexao = StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, TipoLocal.Local)
            mControleMercadoria = New ControleMercadoria(strConexao)
            mControleMercadoria.Local = TipoLocal.Local
            mControleMercadoria.Servidor = Configuracao.MireriaConfig.ServidorTipo
        End If

        Return mControleMercadoria
    End Function


    ''' <summary>
    ''' Handles a key pressed in filter control ac. Ctrl+F1 to F12 append a letter to the
    ''' description box, Down moves focus to the active grid, Enter runs that box's filter when
    ''' autocomplete is off, and F1 can complete the selection.
    ''' </summary>
    Private Sub MoverFoco(e As KeyEventArgs, ac As Control)


        'verifica se a tecla pressionada foi ctrl + F1 à F12 para montagem
        'do pesquisar por letras aproximadas

        If e.Control Then
            If ac.Equals(txtFDescricao) Then
                Select Case e.KeyCode
                    Case Keys.F1 : txtFDescricao.Text += "A"
                    Case Keys.F2 : txtFDescricao.Text += "B"
                    Case Keys.F3 : txtFDescricao.Text += "C"
                    Case Keys.F4 : txtFDescricao.Text += "D"
                    Case Keys.F5 : txtFDescricao.Text += "E"
                    Case Keys.F6 : txtFDescricao.Text += "F"
                    Case Keys.F7 : txtFDescricao.Text += "G"
                    Case Keys.F8 : txtFDescricao.Text += "H"
                    Case Keys.F9 : txtFDescricao.Text += "I"
                    Case Keys.F10 : txtFDescricao.Text += "J"
                    Case Keys.F11 : txtFDescricao.Text += "K"
                    Case Keys.F12 : txtFDescricao.Text += "L"
                End Select

                'seta o ultimo caracter digitado na txtFDescricao como ultimo caracter
                txtFDescricao.SelectionStart = txtFDescricao.Text.Length
            End If

            ' Ctrl+F6 ends here after appending "F", so it never reaches the key Select or the F1
            ' check below.
            If e.KeyCode = Keys.F6 Then
                Exit Sub
            End If
        End If

        Select Case e.KeyCode
            Case Keys.Down
                If Configuracao.MireriaConfig.Modulos_PesquisaNaGrade Then
                    dgvGrade.Focus()
                Else
                    dgvMercadorias.Focus()
                End If
            Case Keys.Enter
                If ac.Equals(txtFReferencia) Then
                    ' The filter runs only when autocomplete is off. Otherwise Enter acts on the
                    ' rows the grid already shows.
                    If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = False Then FiltrarReferencia()

                    'evita ALERTA VERMELHA quando campo de refencia vazio 
                    If txtFReferencia.Text = String.Empty Then
                        Exit Sub
                    End If

                    'permite ao usuario bipar varios itens
                    txtFReferencia.SelectAll()

                    ' Reached only with a non-empty reference. It refreshes price, description and
                    ' promotion from whatever row is current after filtering.
                    AtualizarInformacoes()

                ElseIf ac.Equals(txtFDescricao) Then
                    If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = False Then FiltrarDescricao()

                ElseIf ac.Equals(txtFCodigo) Then
                    If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = False Then FiltrarCodigo()
                ElseIf ac.Equals(txtTamanho) Then
                    If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = False Then FiltrarMercadoriasGrade()
                ElseIf ac.Equals(txtCor) Then
                    If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = False Then FiltrarMercadoriasGrade()
                ElseIf ac.Equals(txtFBarras) Then
                    If Configuracao.MireriaConfig.Vendas_PesquisaAutoCompletar = False Then FiltrarCodigoBarras()
                    If txtFBarras.Text <> String.Empty Then
                        txtFBarras.SelectAll()
                    Else

                    End If

                End If
        End Select

        ' Selection by F1 needs exactly one row, and a current row, in the grid in use. Ctrl+F1
        ' also reaches this check after appending "A".
        Dim gridAtivo As DataGridView = If(Configuracao.MireriaConfig.Modulos_PesquisaNaGrade, dgvGrade, dgvMercadorias)
        If e.KeyCode = Keys.F1 And gridAtivo.RowCount = 1 AndAlso gridAtivo.CurrentRow IsNot Nothing Then
            If LancarItemNaVenda = False Then
                Exit Sub
            End If

            If Configuracao.MireriaConfig.Modulos_PesquisaNaGrade Then
                ' The grade grid gives the item ID by column index 11, not by name, so reordering
                ' that grid's columns changes what the caller receives.
                mCodigo = dgvGrade.CurrentRow.Cells(11).Value
                mIdMercadoria = mCodigo
            Else
                mCodigo = dgvMercadorias.CurrentRow.Cells("IDMercadoria").Value
                mIdMercadoria = mCodigo
            End If

            txtFDescricao.Text = String.Empty
            ' The OK result tells the caller that Codigo and IDMercadoriaSelecionada now hold the
            ' chosen item.
            DialogResult = Windows.Forms.DialogResult.OK
            Close()

        End If
    End Sub


    ''' <summary>
    ''' Fills txtPreco and lbDescricao from the active grid's current row, then hands the row's ID
    ''' to the promotion method, which may overwrite txtPreco for a price promotion.
    ''' </summary>
    Private Sub AtualizarInformacoes()
        Dim gridView As DataGridView
        Try
            If Configuracao.MireriaConfig.Modulos_PesquisaNaGrade Then
                gridView = dgvGrade
            Else
                gridView = dgvMercadorias
            End If

            If gridView.Rows.Count > 0 Then
                ' Example: with the grade grid and mTabela "B" the price comes from column
                ' VendaBGrade, and with dgvMercadorias it comes from VendaB.
                Dim sufix As String = IIf(Configuracao.MireriaConfig.Modulos_PesquisaNaGrade, "Grade", String.Empty)
                If mTabela = Preco.PrecoA.ToString Or mTabela = "A" Then
                    txtPreco.Text = Formatacao.Formatar(gridView.CurrentRow.Cells($"VendaA{sufix}").Value, 2)
                ElseIf mTabela = Preco.PrecoB.ToString Or mTabela = "B" Then
                    txtPreco.Text = Formatacao.Formatar(gridView.CurrentRow.Cells($"VendaB{sufix}").Value, 2)
                ElseIf mTabela = Preco.PrecoC.ToString Or mTabela = "C" Then
                    txtPreco.Text = Formatacao.Formatar(gridView.CurrentRow.Cells($"VendaC{sufix}").Value, 2)
                Else
                    txtPreco.Text = Formatacao.Formatar(gridView.CurrentRow.Cells($"PrecoVendaMercadoria{sufix}").Value, 2)
                End If

                lbDescricao.Text = gridView.CurrentRow.Cells($"DescricaoMercadoria{sufix}").Value
                ' Column 0 must hold a numeric item ID in both grids. If conversion fails, the
                ' catch below clears the price and description and hides the promotion labels.
                AtualizarInformacoesPromocaoCombo(CInt(gridView.CurrentRow.Cells(0).Value))
            Else
                ' An empty grid clears the text only. The combo notice and promotion labels keep
                ' their earlier visibility.
                txtPreco.Text = String.Empty
                lbDescricao.Text = String.Empty
            End If

        Catch ex As Exception
            txtPreco.Text = String.Empty
            lbDescricao.Text = String.Empty
            lbAvisoCombo.Visible = False
            OcultarPromocao()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the product by ID and sets the combo notice and promotion labels. If no product is
    ''' found, nothing on the form changes.
    ''' </summary>
    Private Sub AtualizarInformacoesPromocaoCombo(idItem As Integer)
        Dim produto = GetControleMercadoria().BuscarById(idItem)

        If produto IsNot Nothing Then

            'Os pacotes, kits e combos sio mostrados na versío 2 da Restaurante
            'Por isso nio estava sendo mostrado a mensagem de que existe um combo cadastrado

            'VERSAO RESTAURANTE
            'Se for versão maior que 1 ele exibirá o aviso do Pacote.
            If ConfiguracaoGeral.VersaoMemoriaRestaurante >= 2 Then

                'PACOTES, COMBOS OU KITS
                If produto.TemAcompanhamento = True Then
                    ' This block is skipped below version 2, and lbAvisoCombo then keeps whatever
                    ' visibility it had.
                    lbAvisoCombo.Visible = True
                Else
                    lbAvisoCombo.Visible = False
                End If
            End If

            If produto.EmPromocao Then
                ' An empty PromocaoQuantidadeTipo means a price promotion, which shows the
                ' original price, the displayed price and the saving. Any other value shows only
                ' the promotion type text.
                If String.IsNullOrEmpty(produto.PromocaoQuantidadeTipo) Then
                    lbPromocaoPor.Visible = True
                    labelPromocaoPor.Visible = True
                    lbPorPreco.Visible = True
                    lbPromocaoPor.Text = produto.PrecoVendaOriginal.ToString("0.00")
                    Dim precoExibido = produto.PrecoVenda
                    ' A zero PromocaoPreco switches the displayed price to the list chosen by the
                    ' logged company's TipoPrecoAtacado. "PADRAO" and unknown values use the
                    ' original price.
                    If produto.PromocaoPreco = 0 Then
                        Select Case CalraRio.Mireria.Util.Sessao.EmpresaLogada.TipoPrecoAtacado
                            Case "PADRAO"
                                precoExibido = produto.PrecoVendaOriginal
                            Case "A"
                                precoExibido = produto.PrecoA
                            Case "B"
                                precoExibido = produto.PrecoB
                            Case "C"
                                precoExibido = produto.PrecoC
                            Case Else
                                precoExibido = produto.PrecoVendaOriginal
                        End Select
                    End If

                    ' This replaces the price AtualizarInformacoes set from the grid. Example:
                    ' with PrecoVendaOriginal 10.00, PrecoVenda 8.00 and a non-zero PromocaoPreco,
                    ' it shows 8.00.
                    txtPreco.Text = precoExibido.ToString("0.00")
                    lbPromocaoEconomize.Visible = True
                    labelPromocaoEconomize.Visible = True
                    ' The saving is always based on PrecoVenda, even when the fallback above
                    ' displayed a different price. With original 10.00 and PrecoVenda 8.00 it
                    ' shows 2.00.
                    lbPromocaoEconomize.Text = Decimal.Subtract(produto.PrecoVendaOriginal, produto.PrecoVenda).ToString("0.00")

                    lbPromocaoTipo.Visible = False
                Else
                    lbPromocaoTipo.Visible = True
                    lbPorPreco.Visible = False
                    ' For quantity promotions the type text replaces the price labels, and
                    ' PromocaoUtils builds it from the product.
                    lbPromocaoTipo.Text = Utils.Promocao.PromocaoUtils.GetDescricaoPromocaoTipo(produto)

                    lbPromocaoPor.Visible = False
                    labelPromocaoPor.Visible = False
                    lbPromocaoEconomize.Visible = False
                    labelPromocaoEconomize.Visible = False
                End If

            Else
                ' A product outside promotion hides the promotion labels but leaves the grid price
                ' in txtPreco.
                OcultarPromocao()
            End If
        End If

    End Sub

    ''' <summary>Hides the promotion labels: a product out of promotion, or a row that could not be read.</summary>
    Private Sub OcultarPromocao()
        lbPorPreco.Visible = False
        lbPromocaoTipo.Visible = False
        lbPromocaoPor.Visible = False
        labelPromocaoPor.Visible = False
        lbPromocaoEconomize.Visible = False
        labelPromocaoEconomize.Visible = False
    End Sub

#End Region

End Class
