' Lets the user edit one company's MFE settings: the validator key, each card acquirer's request
' key, and the POS terminals tied to an acquirer. On load, PopularDados fills the header, the
' acquirer grid and then the POS grid through MfeCadastroAdquirenteUtils. The mAdministradoras
' list is loaded there and reused later as the POS combo source and as the lookup table when
' saving. Saving rebuilds both lists from the grids and hands them, with the key, to
' MfeCadastroAdquirenteUtils.SalvarConfiguracao.
Imports Mireria.DataManager.Modelo

Public Class frmMFECadastroAdquirente
    Private mEmpresa As Empresa

    Private mAdministradoras As List(Of CartaoAdministradora)

    ''' <summary>
    ''' Private, so callers must use the constructor that takes an Empresa, and mEmpresa is always
    ''' set before Load runs.
    ''' </summary>
    Private Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(empresa As Empresa)
        Me.New
        mEmpresa = empresa
    End Sub

    Private Sub PopularDados()

        ' This must run first, because PopularPos and GetListaAdquirente both read
        ' mAdministradoras.
        mAdministradoras = MfeCadastroAdquirenteUtils.GetAdministradoras()

        'Cabeçalho
        lbEmpresa.Text = mEmpresa.Nome
        txtChaveValidador.Text = mEmpresa.MFEChaveValidador

        'Cartões adquirentes
        Dim edAdquirentes = MfeCadastroAdquirenteUtils.GetAdquirentes(mEmpresa, mAdministradoras)
        dgAdquirente.Rows.Clear()
        ' ForEach takes a Function here only so it can call Rows.Add; the returned row indexes are
        ' thrown away.
        edAdquirentes.ForEach(Function(f) dgAdquirente.Rows.Add(f.ID, f.AdquirenteDescricao, f.ChaveRequisicao))

        'POS
        PopularPos()

    End Sub

    Private Sub PopularPos()
        dgPos.Rows.Clear()
        ' Assumes the fourth column is a combo column, otherwise the cast throws. Its cell values
        ' are Administradora IDs, and the names are what the user sees.
        Dim cmbAdquirente = DirectCast(dgPos.Columns(3), DataGridViewComboBoxColumn)
        With cmbAdquirente
            .DataSource = mAdministradoras
            .ValueMember = "ID"
            .DisplayMember = "Administradora"
        End With
        cmbAdquirente.HeaderText = "Adquirente"

        ' The return value is ignored, and the rows below are read from mEmpresa.MfePos after this
        ' call.
        MfeCadastroAdquirenteUtils.GetPos(mEmpresa)

        If Not mEmpresa.MfePos Is Nothing Then
            For Each pos In mEmpresa.MfePos
                ' POS entries with no acquirer (ID 0 or less) are not shown, so a save will not
                ' include them.
                If pos.idAdquirente > 0 Then
                    dgPos.Rows.Add(pos.ID, pos.Descricao, pos.Serial, Integer.Parse(pos.idAdquirente))
                End If
            Next
        End If

    End Sub

    Private Sub SalvarConfiguracao()
        mEmpresa.MFEChaveValidador = txtChaveValidador.Text
        MfeCadastroAdquirenteUtils.SalvarConfiguracao(GetListaAdquirente(), GetListaPOS(), mEmpresa, txtChaveValidador.Text)
    End Sub

    Private Function GetListaPOS() As List(Of IntegrarLojasMFePOS)
        Dim edPos As New List(Of IntegrarLojasMFePOS)

        For Each registro As DataGridViewRow In dgPos.Rows
            Dim pos = New IntegrarLojasMFePOS()

            ' Rows missing a serial, a description or an acquirer are skipped, and so is the empty
            ' new-row placeholder.
            If String.IsNullOrEmpty(registro.Cells("pos_serial").Value) Then
                Continue For
            End If
            If String.IsNullOrEmpty(registro.Cells("descr_pos").Value) Then
                Continue For
            End If
            If String.IsNullOrEmpty(registro.Cells("adquirente_pos").Value) Then
                Continue For
            End If
            pos.Descricao = registro.Cells("descr_pos").Value
            ' Rows the user added have no ID value yet.
            pos.ID = registro.Cells("id_pos").Value
            pos.Descricao = registro.Cells("descr_pos").Value
            pos.Serial = registro.Cells("pos_serial").Value
            pos.idAdquirente = registro.Cells("adquirente_pos").Value
            pos.idLoja = mEmpresa.ID

            edPos.Add(pos)
        Next

        Return edPos
    End Function

    Private Function GetListaAdquirente() As List(Of IntegrarLojasMFeAdquirente)
        Dim edAdquirentes As New List(Of IntegrarLojasMFeAdquirente)

        For Each registro As DataGridViewRow In dgAdquirente.Rows
            ' Only rows with a description are saved.
            If Not String.IsNullOrEmpty(registro.Cells("adquirente_descricao").Value) Then
                    Dim adquirente As New IntegrarLojasMFeAdquirente()
                    adquirente.ID = registro.Cells("adquirente_id").Value
                    adquirente.AdquirenteDescricao = registro.Cells("adquirente_descricao").Value
                    adquirente.ChaveRequisicao = registro.Cells("ChaveAdquirente").Value
                    ' The acquirer ID comes from matching the row's description text against the
                    ' Administradora names.
                    adquirente.idAdquirente = mAdministradoras.Where(Function(f) f.Administradora.Equals(adquirente.AdquirenteDescricao)).FirstOrDefault.ID
                    adquirente.idLoja = mEmpresa.ID
                    ' The CNPJ is filled in only when that ID exists in mAdministradoras.
                    If mAdministradoras.Where(Function(f) f.ID = adquirente.idAdquirente).Count > 0 Then
                        adquirente.CNPJAdquirente = mAdministradoras.Where(Function(f) f.ID = adquirente.idAdquirente).FirstOrDefault.CNPJ
                    End If

                    edAdquirentes.Add(adquirente)
                End If
        Next

        Return edAdquirentes
    End Function

    Private Sub dgPos_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgPos.CellFormatting

        ' Column 4 shows a trash-can image, and CellClick uses the same index to delete the row.
        If (e.ColumnIndex = 4) Then
            e.Value = My.Resources.trashcan_open
        End If
    End Sub

    Private Sub frmMFECadastroAdquirente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            PopularDados()

        Catch ex As Exception
            ' Load errors are shown to the user and the form stays open.
            Utils.MsgUtils.MsgErro(ex)
        End Try
    End Sub


    Private Sub dgPos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgPos.CellClick
        ' A RowIndex of -1 means the header was clicked. The uncommitted new row cannot be
        ' removed, so the user gets a notice instead.
        If e.ColumnIndex = 4 AndAlso e.RowIndex >= 0 Then
            If Not dgPos.Rows(e.RowIndex).IsNewRow Then
                If MessageBox.Show(Me, "Deseja excluir o item selecionado?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    dgPos.Rows.Remove(dgPos.Rows(e.RowIndex))
                End If
            Else
                MessageBox.Show(Me, "Selecione um registro válido!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        ' Nothing is validated here beyond the row filters in GetListaPOS and GetListaAdquirente.
        SalvarConfiguracao()
    End Sub
End Class
