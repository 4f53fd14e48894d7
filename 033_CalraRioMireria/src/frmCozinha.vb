' Shows the kitchen the table order items that have at least one print sector, and lets the user
' narrow the list to a single table. Each Get function creates its controller on first call and
' then reuses the cached instance. Table, item and side-item controllers connect to the bar
' database for the Mesas location. Seller, merchandise and customer controllers connect to the
' main server. The form load and the table combo both go through CarregarProdutos, which reloads
' every item from the database on each call.
Imports Mireria
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Public Class frmCozinha

    ''' <summary>
    ''' Each controller field stays Nothing until its Get function first runs, so code should go
    ''' through the getter rather than read the field directly.
    ''' </summary>
    Private mControleMesaConfig As ControleMesaConfig
    Private mControleMesa As DataManager.Controle.ControleMesa
    Private mControleMesaItem As ControleMesaItem
    Private mControleMesaItemAcomp As ControleMesaItemAcomp
    Private mControleVendedor As ControleVendedor
    Private mControleMercadoria As ControleMercadoria
    Private mControleCliente As ControleCliente

    Private Function GetControleMesaConfig() As ControleMesaConfig
        If mControleMesaConfig Is Nothing Then
            ' Servidor and Local are set to the same values used to build the connection string,
            ' so the controller knows its database type and location.
            mControleMesaConfig = New ControleMesaConfig(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Mesas))
            With mControleMesaConfig
                .Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
                .Local = Configuracao.Enuns.TipoLocal.Mesas
            End With
        End If
        Return mControleMesaConfig
    End Function

    Private Function GetControleMesa() As DataManager.Controle.ControleMesa
        If mControleMesa Is Nothing Then
            mControleMesa = New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Mesas))
            With mControleMesa
                .Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
                .Local = Configuracao.Enuns.TipoLocal.Mesas
            End With
        End If
        Return mControleMesa
    End Function

    Private Function GetControleMesaItem() As ControleMesaItem
        If mControleMesaItem Is Nothing Then
            mControleMesaItem = New ControleMesaItem(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Mesas))
            With mControleMesaItem
                .Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
                .Local = Configuracao.Enuns.TipoLocal.Mesas
            End With
        End If
        Return mControleMesaItem
    End Function

    Private Function GetControleMesaItemAcomp() As ControleMesaItemAcomp
        If mControleMesaItemAcomp Is Nothing Then
            mControleMesaItemAcomp = New ControleMesaItemAcomp(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Mesas))
            With mControleMesaItemAcomp
                .Servidor = Configuracao.MireriaConfig.BAR_TipoBanco
                .Local = Configuracao.Enuns.TipoLocal.Mesas
            End With
        End If
        Return mControleMesaItemAcomp
    End Function

    Private Function GetControleVendedor() As ControleVendedor
        If mControleVendedor Is Nothing Then
            ' Unlike the table controllers, this one connects to the server location and sets
            ' neither Servidor nor Local.
            mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.SERVIDOR))
        End If
        Return mControleVendedor
    End Function

    Private Function GetControleMercadoria() As ControleMercadoria
        If mControleMercadoria Is Nothing Then
            mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.SERVIDOR))
        End If
        Return mControleMercadoria
    End Function

    Private Function GetControleCliente() As ControleCliente
        If mControleCliente Is Nothing Then
            mControleCliente = New ControleCliente(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.SERVIDOR))
        End If
        Return mControleCliente
    End Function

    ''' <summary>
    ''' A filtro of 0 binds every item and fills the table combo; any other value binds only items
    ''' whose IDMesa equals filtro.
    ''' </summary>
    Private Sub CarregarProdutos(Optional filtro As Integer = 0)
        Try
            Dim itens = GetControleMesaItem.BuscarTodos()

            ' Each item gets its print sectors from its merchandise code, and the next line keeps
            ' only items with at least one sector. Items that no sector prints are therefore never
            ' shown.
            itens.ForEach(Sub(e)
                              e.ListaSetoresImpressao = Bar.Impressoes.GerenciadorSetoresImpressao.GetSetor(e.CodigoMercadoria)
                          End Sub)
            itens = itens.Where(Function(e) e.ListaSetoresImpressao.Count > 0).ToList()

            If filtro = 0 Then
                bsProdutos.DataSource = itens
            Else
                bsProdutos.DataSource = itens.Where(Function(p) p.IDMesa = filtro).ToList()
                ' Returning here skips the combo fill, so picking a table does not add its entries
                ' to the combo again.
                Return
            End If

            ' For example, kept items on tables 3, 3 and 5 add just 3 and 5 to the combo.
            Dim mesas = itens.Select(Function(mesa) mesa.IDMesa).ToList()
            For Each mesa In mesas.Distinct
                cbFiltroMesa.Items.Add(mesa)
            Next
        Catch ex As Exception
            ' Errors are logged and also shown to the user, and the grid keeps its previous data
            ' source.
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmCozinha_Load(sender As Object, e As EventArgs) Handles Me.Load
        CarregarProdutos(0)
    End Sub

    Private Sub cbFiltroMesa_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbFiltroMesa.SelectedValueChanged
        ' The combo items are the IDMesa integers added by CarregarProdutos, so CInt turns the
        ' selection back into a table number.
        CarregarProdutos(CInt(cbFiltroMesa.SelectedItem))
    End Sub
End Class
