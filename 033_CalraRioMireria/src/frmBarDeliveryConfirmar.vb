' Lets the user pick a delivery person for a bar delivery and confirm or cancel, reporting the
' choice through the form's DialogResult. The constructor keeps an optional attendant ID to
' preselect. On load, the combo is filled with a blank placeholder followed by every Vendedor
' whose CodigoFuncao is 2. Saving succeeds only when a non-blank entry is chosen. After an OK
' result, the caller reads the chosen ID through GetAtendente.
Option Compare Text

Imports Mireria.DataManager
Imports Mireria.DataManager.Modelo
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Util
Imports Mireria.DataManager.Controle


Public Class frmBarDeliveryConfirmar


    ''' <summary>
    ''' Filled in the constructor with every Vendedor returned by BuscarTodos; the combo is built
    ''' from a separate query in the Load handler.
    ''' </summary>
    Dim listaAtendentes As List(Of Vendedor)
    ''' <summary>
    ''' Attendant ID to preselect on load; the default 0 leaves the blank placeholder selected.
    ''' </summary>
    Dim mCodAtentende As Integer
    Dim mControleMesaConfig As ControleMesaConfig
    Dim mControleMesa As DataManager.Controle.ControleMesa
    Dim mControleMesaItem As ControleMesaItem
    Dim mControleVendedor As ControleVendedor
    Dim mControleMercadoria As ControleMercadoria
    Dim mControleCliente As ControleCliente


    Sub New(Optional codAtendetne As Integer = 0)


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mCodAtentende = codAtendetne

        listaAtendentes = GetControleVendedor.BuscarTodos
    End Sub

    ''' <summary>
    ''' Each controller getter builds its controller on the first call and returns the cached
    ''' instance afterwards; the bar controllers connect with BAR_TipoBanco and TipoLocal.Bar.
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

    ''' <summary>
    ''' The Vendedor, Mercadoria and Cliente controllers connect with ServidorTipo and
    ''' TipoLocal.Remoto and set no Servidor or Local.
    ''' </summary>
    Private Function GetControleVendedor() As ControleVendedor
        If mControleVendedor Is Nothing Then
            mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto))
        End If

        Return mControleVendedor
    End Function

    Private Function GetControleMercadoria() As ControleMercadoria
        If mControleMercadoria Is Nothing Then
            mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto))
        End If


        Return mControleMercadoria
    End Function

    Private Function GetControleCliente() As ControleCliente
        If mControleCliente Is Nothing Then
            mControleCliente = New ControleCliente(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto))
        End If

        Return mControleCliente
    End Function

    ''' <summary>
    ''' Returns the ID of the selected Vendedor, as bound through ValueMember, converted to a
    ''' String; for example, picking the entry with ID 7 gives "7".
    ''' </summary>
    Public Function GetAtendente() As String
        Return cbAtendente.SelectedValue
    End Function

    Private Sub frmBarAbertura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim listCombo As New List(Of Vendedor)

        ' A placeholder with ID 0 and an empty name goes first so the combo can show nothing
        ' chosen, which btnSalvar_Click detects by the empty Text.
        Dim vConsumidor As New Vendedor()

        vConsumidor.ID = 0
        vConsumidor.Nome = String.Empty
        listCombo.Add(vConsumidor)

        ' Only sellers with CodigoFuncao 2 are offered as delivery people.
        listCombo.AddRange(GetControleVendedor.BuscarTodos.Where(Function(f) f.CodigoFuncao = 2).ToList())

        cbAtendente.DataSource = listCombo
        cbAtendente.DisplayMember = "Nome"
        cbAtendente.ValueMember = "ID"

        If mCodAtentende > 0 Then
            cbAtendente.SelectedValue = mCodAtentende
        End If

        If MireriaConfig.BAR_AtendentePorItem = True Then
            cbAtendente.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Validation goes by the displayed text rather than the value, so any entry whose name is
    ''' empty is rejected; setting DialogResult to OK closes a form shown with ShowDialog.
    ''' </summary>
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        If cbAtendente.Text = String.Empty Then
            MessageBox.Show("Selecione o entregador!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            cbAtendente.Focus()
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' F3 goes through the same validation as the save button and marks the key as handled.
    ''' </summary>
    Private Sub frmBarDeliveryConfirmar_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            btnSalvar_Click(sender, e)
            e.Handled = True
        End If
    End Sub
End Class
