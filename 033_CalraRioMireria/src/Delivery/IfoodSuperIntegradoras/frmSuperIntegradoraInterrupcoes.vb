Imports Newtonsoft.Json
Imports IFood.API.IFoodModels

Namespace Delivery.IfoodSuperIntegradoras
''' <summary>
''' The iFood store's interruptions (pauses; frmSuperIntegradoraMenu's fourth option): listed from
''' iFood, a new one added for a description and a period, the selected one removed.
''' </summary>
Public Class frmSuperIntegradoraInterrupcoes
    Inherits Form

    Friend WithEvents gridInterrupcoes As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = True, .ReadOnly = True, .AllowUserToAddRows = False,
                                                                  .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
    Friend WithEvents txtDescricao As New TextBox With {.Width = 200}
    Friend WithEvents dtInicio As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy HH:mm", .Width = 140}
    Friend WithEvents dtFim As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy HH:mm", .Width = 140}
    Friend WithEvents btnAdicionar As New Button With {.Text = "Adicionar"}
    Friend WithEvents btnExcluir As New Button With {.Text = "Excluir"}
    Private controller As IFood.API.Controllers.ServiceController

    Public Sub New()
        Text = "Interrupções - iFood"
        Size = New Size(760, 420)
        StartPosition = FormStartPosition.CenterParent
        Dim barra As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40}
        dtInicio.Value = DateTime.Now
        dtFim.Value = DateTime.Now.AddHours(1)
        barra.Controls.AddRange({New Label With {.Text = "Descrição", .AutoSize = True}, txtDescricao, dtInicio, dtFim, btnAdicionar, btnExcluir})
        Controls.Add(gridInterrupcoes)
        Controls.Add(barra)
    End Sub

    Private Sub frmSuperIntegradoraInterrupcoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            controller = frmSuperIntegradoraHorarios.NovoController()
            Carregar()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub Carregar()
        Dim resultado = controller.GetMerchantInterruptions()
        If Not resultado.Sucess Then Throw New Exception($"{resultado.CodeHttp} {resultado.MessageException}")
        gridInterrupcoes.DataSource = JsonConvert.DeserializeObject(Of List(Of MerchantInterruptionModel))(resultado.Data)
    End Sub

    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click
        Try
            If String.IsNullOrWhiteSpace(txtDescricao.Text) Then
                DeliveryUtils.ShowInfo("Informe a descrição.")
                Return
            End If
            Dim resultado = controller.SetMerchantInterruptions(JsonConvert.SerializeObject(New With {.description = txtDescricao.Text.Trim(),
                .start = dtInicio.Value.ToString("yyyy-MM-ddTHH:mm:ss"), .end = dtFim.Value.ToString("yyyy-MM-ddTHH:mm:ss")}))
            If Not resultado.Sucess Then Throw New Exception($"{resultado.CodeHttp} {resultado.MessageException}")
            Carregar()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Try
            If gridInterrupcoes.CurrentRow Is Nothing Then Return
            Dim interrupcao = CType(gridInterrupcoes.CurrentRow.DataBoundItem, MerchantInterruptionModel)
            Dim resultado = controller.DeleteMerchantInterruption(interrupcao.Id)
            If Not resultado.Sucess Then Throw New Exception($"{resultado.CodeHttp} {resultado.MessageException}")
            Carregar()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

End Class
End Namespace
