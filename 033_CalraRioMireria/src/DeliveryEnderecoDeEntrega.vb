' Delivery-address form: a postal-code lookup fills the address fields, and picking a state
' reloads that state's cities from the local store.
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Public Class DeliveryEnderecoDeEntrega
    Private mCidades As List(Of NFeCidade)

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub btnPesquisaCEP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPesquisaCEP.Click
        Dim cep = Utils.CEP.BuscarCEP(txtCEP.Text)

        ' When the lookup finds nothing, every field keeps its current value.
        If IsNothing(cep) Then Exit Sub

        txtEndereco.Text = cep.xLgr
        txtComplemento.Text = cep.xCpl
        txtBairro.Text = cep.xBairro
        ' The state is set before the city because selecting a state reloads the city list, and
        ' that reload clears the city text.
        cboUF.Text = cep.uf.ToUpper
        cboCidade.Text = cep.xMun.ToUpper
        txtNumero.Focus()
    End Sub

    Private Sub cboUF_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboUF.SelectedIndexChanged
        CarregarCidades(cboUF.Text)
    End Sub

    Private Sub CarregarCidades(sUF As String)
        ' Single quotes are doubled so the state value cannot break the quoted filter.
        mCidades = ControleFactory(Of NFeCidade).GetLocal.BuscarByWhere(String.Format("sUF='{0}'", Replace(sUF, "'", "''")))

        mCidades.ForEach(Sub(c) c.Cidade = c.Cidade.Replace("'", String.Empty))

        cboCidade.DataSource = mCidades
        cboCidade.DisplayMember = "Cidade"
        cboCidade.ValueMember = "ID"
        ' After rebinding, no city stays shown until one is chosen or typed.
        cboCidade.Text = Nothing
    End Sub
End Class
