' A dialog that asks for a tab number for one item being added to a table, checks it, and hands it
' back through NumeroComanda with DialogResult OK. The caller passes the table number, item code,
' quantity and the current list of tables, and the constructor also reads the table configuration.
' Load shows the item, and the save button or Enter runs a numeric check and then
' VerificarComandaSelecionada. The Controle objects are created lazily, bar ones on the
' BAR_TipoBanco connection for TipoLocal.Bar and store ones on ServidorTipo for TipoLocal.Loja.
' Option Compare Text makes this file's string comparisons case-insensitive.
Option Compare Text

Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns

Public Class frmSelecionarComandaItem

    ''' <summary>
    ''' Set from the text box during validation; the caller reads it through NumeroComanda once the
    ''' dialog returns OK.
    ''' </summary>
    Private mNumeroComanda As String
    Private mNumeroMesa As String
    Private mCodigoMercadoria As String
    Private mQuantidadeMercadoria As Double
    ''' <summary>
    ''' The first record returned by ControleMesaConfig.BuscarTodos; it supplies the allowed tab
    ''' range.
    ''' </summary>
    Private mMesaConfig As MesaConfig
    ''' <summary>
    ''' Supplied by the caller and only read here, to find a table already holding the typed tab.
    ''' </summary>
    Private mListaMesas As List(Of Mesa)

    'Controles
    Private mControleMesaConfig As ControleMesaConfig
    Private mControleMesa As DataManager.Controle.ControleMesa
    Private mControleMesaItem As ControleMesaItem
    Private mControleMesaItemAcomp As ControleMesaItemAcomp
    Private mControleVendedor As ControleVendedor
    Private mControleMercadoria As ControleMercadoria
    Private mControleCliente As ControleCliente
    Private mControleClienteFone As ControleClienteFone

    ''' <summary>
    ''' Private so callers must use the public constructor, which chains here so InitializeComponent
    ''' runs before any field is set.
    ''' </summary>
    Private Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(ByVal numeroMesa As String, ByVal CodigoMercadoria As String, quatidadeMercadoria As Double, listaMesas As List(Of Mesa))
        Me.New()

        mNumeroMesa = numeroMesa
        mCodigoMercadoria = CodigoMercadoria
        mQuantidadeMercadoria = quatidadeMercadoria
        mListaMesas = listaMesas
        ' Indexing (0) needs at least one configuration record; with none, the constructor throws.
        mMesaConfig = GetControleMesaConfig().BuscarTodos()(0)

    End Sub

    ''' <summary>
    ''' Each getter creates its Controle on first call and reuses it afterwards; the bar getters
    ''' also set Servidor and Local to match the connection string they were built with.
    ''' </summary>
    Private Function GetControleMesaConfig() As ControleMesaConfig
        If mControleMesaConfig Is Nothing Then
            mControleMesaConfig = New ControleMesaConfig(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
            mControleMesaConfig.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesaConfig.Local = TipoLocal.Bar
        End If

        Return mControleMesaConfig
    End Function

    Private Function GetControleMesa() As DataManager.Controle.ControleMesa
        If mControleMesa Is Nothing Then
            mControleMesa = New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
            mControleMesa.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesa.Local = TipoLocal.Bar
        End If

        Return mControleMesa
    End Function
    Private Function GetControleMesaItem() As ControleMesaItem
        If mControleMesaItem Is Nothing Then
            mControleMesaItem = New ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
            mControleMesaItem.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesaItem.Local = TipoLocal.Bar
        End If

        Return mControleMesaItem
    End Function
    Private Function GetControleMesaItemAcomp() As ControleMesaItemAcomp
        If mControleMesaItemAcomp Is Nothing Then
            mControleMesaItemAcomp = New ControleMesaItemAcomp(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
            mControleMesaItemAcomp.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesaItemAcomp.Local = TipoLocal.Bar
        End If

        Return mControleMesaItemAcomp
    End Function

    ''' <summary>
    ''' The store-side getters build on ServidorTipo with TipoLocal.Loja and leave Servidor and
    ''' Local unset.
    ''' </summary>
    Private Function GetControleVendedor() As ControleVendedor
        If mControleVendedor Is Nothing Then
            mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Loja))
        End If
        Return mControleVendedor
    End Function

    Private Function GetControleMercadoria() As ControleMercadoria
        If mControleMercadoria Is Nothing Then
            mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Loja))
        End If
        Return mControleMercadoria
    End Function

    Private Function GetControleCliente() As ControleCliente
        If mControleCliente Is Nothing Then
            mControleCliente = New ControleCliente(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Loja))
        End If

        Return mControleCliente
    End Function
    Private Function GetControleClienteFone() As ControleClienteFone
        If mControleClienteFone Is Nothing Then
            mControleClienteFone = New ControleClienteFone(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Loja))
        End If

        Return mControleClienteFone
    End Function


    ''' <summary>
    ''' Meaningful only after the dialog returns OK; a failed check can still leave the typed text
    ''' here.
    ''' </summary>
    Public Property NumeroComanda As String
        Get
            Return mNumeroComanda
        End Get
        Set(value As String)
            mNumeroComanda = value
        End Set
    End Property

    Private Sub VerificarComandaSelecionada()
        ' Any exception here is caught and shown in a message, and the dialog stays open.
        Try

            If MireriaConfig.BAR_UsarSomenteComanda Then
                ' Both bounds are inclusive: with a range of 1 to 200, typing 200 passes and 201
                ' is rejected.
                If mMesaConfig.IntervaloComandaInicial > CDbl(txtComandaItem.Text) Or mMesaConfig.IntervaloComandaFinal < CDbl(txtComandaItem.Text) Then
                    MessageBox.Show("A comanda selecionada está fora do limite válido para o intervalo de comandas definido", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            mNumeroComanda = txtComandaItem.Text
            ' A table holds the tab when it has items and its tab number (NumeroComanda) is the
            ' typed number.
            Dim listaMesas = (From mesa In mListaMesas
                              Where mesa.Itens.Count > 0 AndAlso Val(mesa.NumeroComanda) = CDbl(mNumeroComanda)
                              Select mesa).ToList
            ' Only the first matching table is checked; Val turns a non-numeric tab number into 0,
            ' so such tables match a typed 0. Example: typing 15 while table 4 holds tab 15 with
            ' items and this dialog is for table 7 shows the warning naming table 4.
            If listaMesas.Count > 0 Then
                Dim mesa = listaMesas(0)
                ' The same tab on the same table is allowed, so more items can be added to a tab
                ' already open there.
                If mesa.ID <> CDbl(mNumeroMesa) Then
                    MessageBox.Show(String.Format("Comanda já foi usada e está na mesa: {0}.", mesa.ID), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            mNumeroComanda = txtComandaItem.Text
            ' Setting DialogResult closes the form when it was opened with ShowDialog.
            DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub ExibirDadosMercadoria()
        Dim mercadoria As Mercadoria
        ' CInt needs mCodigoMercadoria to be a whole-number string, and the lookup goes to the
        ' store database.
        mercadoria = GetControleMercadoria.BuscarById(CInt(mCodigoMercadoria))
        lbMesa.Text = mNumeroMesa
        lbQtde.Text = CStr(mQuantidadeMercadoria)
        lbDescrItem.Text = mercadoria.Descricao
    End Sub
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        ' Blank or non-numeric text is stopped here, so the CDbl conversions in
        ' VerificarComandaSelecionada receive numeric text.
        If txtComandaItem.Text = String.Empty Or txtComandaItem.Text Is Nothing Or Not IsNumeric(txtComandaItem.Text) Then
            MessageBox.Show("Digite um número de comanda válido", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtComandaItem.Focus()
            Exit Sub
        Else
            VerificarComandaSelecionada()
        End If
    End Sub

    ''' <summary>
    ''' Fills the table, quantity and item labels before the user types.
    ''' </summary>
    Private Sub frmSelecionarComandaItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ExibirDadosMercadoria()
    End Sub

    Private Sub txtComandaItem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtComandaItem.KeyPress
        ' Enter (character 13) runs the same path as clicking the save button.
        If e.KeyChar = Chr(13) Then
            btnSalvar_Click(sender, e)
        End If

        ' Only letters and punctuation are suppressed, so '.' and ',' are blocked, while control
        ' keys such as backspace and symbol characters such as '+' still reach the box.
        If Char.IsNumber(e.KeyChar) = False Then
            If Char.IsLetter(e.KeyChar) = True Or
               Char.IsPunctuation(e.KeyChar) = True Then
                e.Handled = True
            End If
        End If
    End Sub

End Class
