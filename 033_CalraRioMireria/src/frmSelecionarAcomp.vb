Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

''' <summary>
''' The accompaniments of a product sold at the counter: the products of the accompaniment groups
''' its group names (as the pizza flavours are found), up to QuantidadeAcompanhamentos of them when
''' that is set, and a note. After OK the caller reads ListaAcomp and Observacao.
''' </summary>
Public Class frmSelecionarAcomp
    Inherits Form

    Public ReadOnly lbDescricao As New Label With {.Location = New Point(12, 10), .Size = New Size(360, 20), .Font = New Font("Tahoma", 10.0!, FontStyle.Bold)}
    Public WithEvents lstAcompanhamentos As New CheckedListBox With {.Location = New Point(12, 36), .Size = New Size(360, 200), .CheckOnClick = True}
    Public WithEvents txtObservacao As New TextBox With {.Location = New Point(12, 262), .Width = 360}
    Public ReadOnly lbAviso As New Label With {.Location = New Point(12, 290), .Size = New Size(200, 20), .ForeColor = Color.Red}
    Public WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(216, 288), .Width = 75}
    Public WithEvents btnCancelar As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(297, 288), .Width = 75}

    Private ReadOnly mMercadoria As Mercadoria
    Private mListaAcomp As List(Of MesaItemAcomp)

    Public Sub New(mercadoria As Mercadoria)
        mMercadoria = mercadoria
        Text = "Acompanhamentos"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(384, 322)
        lbDescricao.Text = mercadoria.Descricao
        lstAcompanhamentos.DisplayMember = "Descricao"
        Controls.Add(New Label With {.Text = "Observação", .Location = New Point(12, 244), .AutoSize = True})
        Controls.AddRange({lbDescricao, lstAcompanhamentos, txtObservacao, lbAviso, btnOK, btnCancelar})
        AcceptButton = btnOK
        CancelButton = btnCancelar
    End Sub

    Public ReadOnly Property ListaAcomp As List(Of MesaItemAcomp)
        Get
            Return mListaAcomp
        End Get
    End Property

    Public Property Observacao As String
        Get
            Return txtObservacao.Text
        End Get
        Set(value As String)
            txtObservacao.Text = value
        End Set
    End Property

    Private Sub frmSelecionarAcomp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim conexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
            Dim grupos = New ControleGrupo(conexao).BuscarAlternativo("Grupo = @grupo", New Dictionary(Of String, Object) From {{"@grupo", CStr(mMercadoria.Grupo)}})
            Dim controle As New ControleMercadoria(conexao)
            For Each grupo In grupos
                For Each m In controle.BuscarAlternativo("grupo = @grupo", New Dictionary(Of String, Object) From {{"@grupo", CStr(grupo.GrupoAcompanhamento)}})
                    lstAcompanhamentos.Items.Add(m)
                Next
            Next
        Catch ex As Exception
            LogException.Main(ex, "", True)
            lbAviso.Text = ex.Message
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If mMercadoria.QuantidadeAcompanhamentos > 0 AndAlso lstAcompanhamentos.CheckedItems.Count > mMercadoria.QuantidadeAcompanhamentos Then
            lbAviso.Text = String.Format("Escolha até {0} acompanhamento(s).", mMercadoria.QuantidadeAcompanhamentos)
            Return
        End If
        mListaAcomp = New List(Of MesaItemAcomp)
        For Each m As Mercadoria In lstAcompanhamentos.CheckedItems
            mListaAcomp.Add(New MesaItemAcomp With {.CodigoMercadoria = m.ID, .Descricao = m.Descricao, .Quantidade = 1, .Preco = m.PrecoVenda, .GUIDItem = Guid.NewGuid.ToString})
        Next
        DialogResult = DialogResult.OK
    End Sub

End Class
