Imports CalraRio.Mireria.ViewModels.Util.DataGrid

''' <summary>
''' Shared helpers of the delivery screens (order entry, item dialogs, fee by neighbourhood): the
''' error and information boxes, the grids bound to their row view models, the quantity text and
''' the caption of the product code. A Module, so its members are also reached bare.
''' </summary>
Public Module DeliveryUtils

    ''' <summary>
    ''' Logs the error and shows it, the prefix before the message.
    ''' </summary>
    Public Sub ShowErro(ex As Exception, prefixo As String)
        LogException.Main(ex, prefixo & ex?.Message)
        MessageBox.Show(prefixo & ex?.Message, "Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Sub ShowInfo(mensagem As String)
        MessageBox.Show(mensagem, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Binds the rows to the grid (its columns come from the rows' Browsable properties) and lays
    ''' the columns out from their attributes. The rows are read back through DataBoundItem.
    ''' </summary>
    Public Sub DataGridPopulate(Of T As Class)(grid As DataGridView, linhas As List(Of T))
        grid.DataSource = New BindingSource(New List(Of T)(linhas), Nothing)
        For Each coluna As DataGridViewColumn In grid.Columns
            Dim prop = GetType(T).GetProperty(coluna.DataPropertyName)
            Dim nome = prop?.GetCustomAttributes(GetType(ComponentModel.DisplayNameAttribute), True).Cast(Of ComponentModel.DisplayNameAttribute).FirstOrDefault()
            If nome IsNot Nothing Then coluna.HeaderText = nome.DisplayName
        Next
        LinhaGridUtil(Of T).DefineColumnsLayout(grid)
    End Sub

    ''' <summary>
    ''' A whole quantity without decimals, a weighed one with three.
    ''' </summary>
    Public Function FormatQuantidade(quantidade As Double) As String
        If quantidade = Math.Truncate(quantidade) Then Return quantidade.ToString("N0")
        Return quantidade.ToString("N3")
    End Function

    ''' <summary>
    ''' The caption shown before the product's display code.
    ''' </summary>
    Public Function GetLabelCodigoExibicaoProduto(doisPontos As Boolean, abreviado As Boolean) As String
        Dim texto = If(abreviado, "Cód.", "Código")
        Return If(doisPontos AndAlso Not abreviado, texto & ":", texto)
    End Function

    ''' <summary>
    ''' Sizes the form to its laid-out content once the item controls are shown or hidden, and
    ''' centres it on the screen.
    ''' </summary>
    Public Sub SetFormDimention(form As Form)
        Dim largura = 0, altura = 0
        For Each controle As Control In form.Controls
            If Not controle.Visible AndAlso form.Visible Then Continue For
            Dim tamanho = controle.GetPreferredSize(Size.Empty)
            largura = Math.Max(largura, controle.Left + tamanho.Width)
            altura = Math.Max(altura, controle.Top + tamanho.Height)
        Next
        If largura > 0 AndAlso altura > 0 Then form.ClientSize = New Size(largura, altura)
        Dim tela = Screen.FromControl(form).WorkingArea
        form.Location = New Point(tela.Left + Math.Max(0, (tela.Width - form.Width) \ 2), tela.Top + Math.Max(0, (tela.Height - form.Height) \ 2))
    End Sub

End Module
