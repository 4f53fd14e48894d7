Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace Visao.Impressao
''' <summary>
''' The partial cash report's filter: the day (the open register's opening day when there is one),
''' the turn and the operator (empty: all). Read DataSelecionada, Turno, OperadorId and OperadorNome
''' after OK.
''' </summary>
Public Class FrmCaixaParcialFiltro
    Inherits Form

    Private Shared mInstance As FrmCaixaParcialFiltro

    Public dtpData As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(12, 30), .Width = 290}
    Public cbTurno As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 80), .Width = 290}
    Public cbOperador As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 130), .Width = 290}
    Public WithEvents btnOK As New Button With {.Text = "Imprimir", .DialogResult = DialogResult.OK, .Location = New Point(146, 165), .Width = 75}
    Public WithEvents btnCancelar As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(227, 165), .Width = 75}

    ''' <summary>A filter on today, made again after the last one was disposed.</summary>
    Public Shared Function Instance() As FrmCaixaParcialFiltro
        If mInstance Is Nothing OrElse mInstance.IsDisposed Then mInstance = New FrmCaixaParcialFiltro(Date.Today)
        Return mInstance
    End Function

    Public Sub New(data As Date)
        Text = "Caixa Parcial"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(314, 200)
        Controls.Add(New Label With {.Text = "Data", .Location = New Point(12, 12), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Turno", .Location = New Point(12, 62), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Operador", .Location = New Point(12, 112), .AutoSize = True})
        Controls.AddRange({dtpData, cbTurno, cbOperador, btnOK, btnCancelar})
        AcceptButton = btnOK
        CancelButton = btnCancelar
        dtpData.Value = data.Date
        cbTurno.Items.AddRange({"TODOS", "1", "2", "3", "4", "5", "6"})
        cbTurno.SelectedIndex = 0
        cbOperador.DisplayMember = "Nome"
    End Sub

    Private Sub FrmCaixaParcialFiltro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim operadores As New List(Of Vendedor) From {New Vendedor With {.ID = 0, .Nome = "TODOS"}}
        Try
            operadores.AddRange(ControleFactory(Of Vendedor).GetLocal.BuscarTodos().Where(Function(v) Not v.Desativado).OrderBy(Function(v) v.Nome))
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
        cbOperador.DataSource = operadores
        Dim logado = operadores.FirstOrDefault(Function(v) v.ID <> 0 AndAlso v.ID = Util.Sessao.VendedorLogado?.ID)
        If logado IsNot Nothing Then cbOperador.SelectedItem = logado
        If Not String.IsNullOrEmpty(Util.Sessao.VendedorLogado?.Turno) AndAlso cbTurno.Items.Contains(Util.Sessao.VendedorLogado.Turno) Then cbTurno.SelectedItem = Util.Sessao.VendedorLogado.Turno
    End Sub

    ''' <summary>The choice, kept when the filter closes with OK: the caller reads it after the form is disposed.</summary>
    Private Sub FrmCaixaParcialFiltro_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        DataSelecionada = dtpData.Value.Date
        Turno = If(cbTurno.SelectedIndex <= 0, String.Empty, CStr(cbTurno.SelectedItem))
        Dim operador = TryCast(cbOperador.SelectedItem, Vendedor)
        OperadorId = If(operador Is Nothing, 0, operador.ID)
        OperadorNome = If(OperadorId = 0, String.Empty, operador.Nome)
    End Sub

    Public Property DataSelecionada As Date

    ''' <summary>Empty for all turns.</summary>
    Public Property Turno As String = String.Empty

    ''' <summary>0 for all operators.</summary>
    Public Property OperadorId As Long

    Public Property OperadorNome As String = String.Empty

End Class
End Namespace
