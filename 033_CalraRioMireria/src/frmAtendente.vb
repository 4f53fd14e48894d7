' Lets the user pick an attendant by name. On load, every Vendedor is fetched through a
' ControleVendedor that is created on first use. Their names fill the text box's autocomplete
' list, and the objects are cached for lookup. Clicking or leaving the text box matches the typed
' name against that cache and fills NomeAtendente and CodigoAtendente, or clears them when nothing
' matches. The buttons set DialogResult for the caller to check.
Option Compare Text
Option Strict Off

Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Modelo

Public Class frmAtendente

    Friend NomeAtendente As String
    Friend CodigoAtendente As Integer

    Private listaUsuarios As New List(Of Vendedor)
    Private secondClick As Boolean
    Private mControleVendedor As ControleVendedor

    Private Function GetControleVendedor() As ControleVendedor

        ' Built once on first call and then reused, so only one connection string is resolved per
        ' form.
        If mControleVendedor Is Nothing Then mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Servidor))

        Return mControleVendedor

    End Function

    Private Sub frmAtendente_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Dim usuarios = GetControleVendedor().BuscarTodos()
            Dim listaAtendentes As AutoCompleteStringCollection = New AutoCompleteStringCollection()
            For Each it As Vendedor In usuarios
                listaAtendentes.Add(it.Nome)
                ' Cached so later name lookups need no further database call.
                listaUsuarios.Add(it)
            Next
            Me.txtAtendentes.AutoCompleteCustomSource = listaAtendentes
        Catch exception As System.Exception
            LogException.Main(exception, "", True)
            MessageBox.Show(exception.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        End Try


    End Sub

    Private Sub btnConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfimar.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub txtAtendentes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAtendentes.Click
        Try
            ' An empty box leaves the previously resolved name and code unchanged.
            If Me.txtAtendentes.Text = String.Empty Then Exit Sub
            Dim nome As String = Me.txtAtendentes.Text.ToUpper()
            ' Option Compare Text makes this comparison case-insensitive. When names repeat, the
            ' first Vendedor in load order wins.
            Dim vendedor As Vendedor = listaUsuarios.Where(Function(p) p.Nome = nome).FirstOrDefault()
            If vendedor Is Nothing Then
                ' With no match, the code is reset to 0 so a stale selection cannot survive a
                ' retyped name.
                Me.NomeAtendente = Nothing
                Me.CodigoAtendente = 0
                Exit Sub
            End If
            ' Stores the upper-cased typed text, not the Vendedor's own Nome.
            Me.NomeAtendente = nome
            Me.CodigoAtendente = vendedor.ID
        Catch exOoR As ArgumentOutOfRangeException
            ' These two exception types only mark the result Abort, with no log or message.
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        Catch exCast As InvalidCastException
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        Catch exception As System.Exception
            LogException.Main(exception, "", True)
            MessageBox.Show(exception.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub txtAtendentes_Leave(sender As Object, e As EventArgs) Handles txtAtendentes.Leave
        If Me.txtAtendentes.Text = String.Empty Then Exit Sub
        ' Runs the click lookup so that tabbing away also resolves the name.
        Me.txtAtendentes_Click(Nothing, Nothing)
    End Sub
End Class
