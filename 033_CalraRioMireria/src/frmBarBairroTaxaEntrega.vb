' A Windows Forms dialog that lists neighbourhoods with their delivery fees and returns the fee
' the user picks. On Load, the records from ControleBairro are turned into a DataTable and bound
' to the grid through mBSource, sorted by Bairro. Typing in the filter box narrows the rows. The
' Select button or F3 stores the selected row's fee in TaxaSelecionada and closes with OK.
' mBSource is first created on Load.
Imports Mireria.DataManager.Util
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager

Public Class frmBarBairroTaxaEntrega
    Dim mBSource As BindingSource
    Private Sub CarregarBairros()
        Try
            Dim controleBairro As New ControleBairro(StringConexaoFactory.GetDefaultStringConnectionLocal())
            mBSource = New BindingSource
            ' The list goes through a DataTable because a BindingSource over a DataTable supports
            ' the Sort and Filter strings used here.
            mBSource.DataSource = Me.ConverterListParaDataTable(controleBairro.BuscarTodos().Select(
                                        Function(lst) New frmBarBairroTaxaEntrega_Bairro() With {
                                        .Bairro = lst.Bairro,
                                        .TaxaEntrega = lst.TaxaEntrega}).ToList)
            dgBairros.DataSource = mBSource
            mBSource.ResetBindings(False)
            mBSource.Sort = "[Bairro]"
        Catch ex As Exception
            ' If loading fails, the exception is logged and the grid stays unbound.
            LogException.Main(ex, "", True)
        End Try
    End Sub

    Public Property TaxaSelecionada As Decimal
    Public Function ConverterListParaDataTable(Of T)(items As List(Of T)) As DataTable
        Try
            Dim dt As New DataTable(GetType(T).Name)
            ' Column order follows the order of these properties, and the fee is later read from
            ' column index 1.
            Dim propinfo() As Reflection.PropertyInfo = GetType(T).GetProperties(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
            For Each prop As Reflection.PropertyInfo In propinfo
                ' These columns have no type given, so they default to String: values are stored
                ' as text and the sort is alphabetical.
                dt.Columns.Add(prop.Name)
            Next
            For Each item As T In items
                Dim values As Object() = New Object(propinfo.Length - 1) {}
                For i As Integer = 0 To propinfo.Length - 1
                    values(i) = propinfo(i).GetValue(item, Nothing)
                Next
                dt.Rows.Add(values)
            Next
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub txtBairroFiltro_TextChanged(sender As Object, e As EventArgs) Handles txtBairroFiltro.TextChanged
        ' A quote is doubled so it cannot end the literal, and [ ] * % are bracketed so they match
        ' literally; for example "d'a" becomes Like '*d''a*'.
        Dim filtro As New System.Text.StringBuilder()
        For Each ch As Char In txtBairroFiltro.Text
            Select Case ch
                Case "'"c
                    filtro.Append("''")
                Case "["c, "]"c, "*"c, "%"c
                    filtro.Append("[").Append(ch).Append("]")
                Case Else
                    filtro.Append(ch)
            End Select
        Next
        mBSource.Filter = " [Bairro] Like '*" + filtro.ToString() + "*'"
    End Sub

    Private Sub frmBarBairroTaxaEntrega_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        CarregarBairros()
    End Sub

    Private Sub btnSelecionar_Click(sender As Object, e As EventArgs) Handles btnSelecionar.Click
        If dgBairros.SelectedRows.Count > 0 Then
            ' CDec converts the fee, stored as text, back to Decimal.
            TaxaSelecionada = CDec(dgBairros.SelectedRows(0).Cells(1).Value)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        ElseIf dgBairros.Rows.Count = 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmBarBairroTaxaEntrega_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F3 AndAlso dgBairros.SelectedRows.Count > 0 Then
            TaxaSelecionada = CDec(dgBairros.SelectedRows(0).Cells(1).Value)
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
End Class
