Imports Newtonsoft.Json
Imports IFood.API.IFoodModels

Namespace Delivery.IfoodSuperIntegradoras
''' <summary>
''' The iFood store's opening hours (frmSuperIntegradoraMenu's second option): one shift per row,
''' day, start and duration in minutes, read from iFood and saved back whole.
''' </summary>
Public Class frmSuperIntegradoraHorarios
    Inherits Form

    Friend WithEvents gridHorarios As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = True, .AllowUserToAddRows = True}
    Friend WithEvents btnSalvar As New Button With {.Text = "Salvar", .Dock = DockStyle.Bottom, .Height = 36}
    Private controller As IFood.API.Controllers.ServiceController
    Private horarios As OpeningHoursModel

    Public Sub New()
        Text = "Horários de Funcionamento - iFood"
        Size = New Size(520, 420)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(gridHorarios)
        Controls.Add(btnSalvar)
    End Sub

    ''' <summary>A client of the configured iFood store, signed in with the saved tokens.</summary>
    Friend Shared Function NovoController() As IFood.API.Controllers.ServiceController
        Dim config = New IFood.API.Models.ConfigModel With {
            .MerchantId = Global.Mireria.Configuracao.MireriaConfig.IFOOD_MerchanteId,
            .AmbienteHomologacao = Global.Mireria.Configuracao.MireriaConfig.IFOOD_Homologacao,
            .AutorizationCode = Global.Mireria.Configuracao.MireriaConfig.IFOOD_AtivationCode,
            .AutorizationCodeVerifier = Global.Mireria.Configuracao.MireriaConfig.IFOOD_AutrizationCodeVerifier}
        If Not String.IsNullOrEmpty(Global.Mireria.Configuracao.MireriaConfig.IFOOD_Token) Then
            Dim autenticacao = JsonConvert.DeserializeObject(Of IFood.API.IFoodModels.Authentication.AuthenticationAuthorizationModel)(Global.Mireria.Configuracao.MireriaConfig.IFOOD_Token)
            config.Token = autenticacao?.accessToken
            config.RefreshToken = autenticacao?.refreshToken
        End If
        Dim api = New IFood.API.Controllers.ServiceController(config)
        AddHandler api.TokenRefreshedEvents, Sub(s, data) Global.Mireria.Configuracao.MireriaConfig.IFOOD_Token = data
        If String.IsNullOrEmpty(config.Token) Then api.GetToken()
        Return api
    End Function

    Private Sub frmSuperIntegradoraHorarios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            controller = NovoController()
            Dim resultado = controller.GetMerchantOpeningHours()
            If Not resultado.Sucess Then Throw New Exception($"{resultado.CodeHttp} {resultado.MessageException}")
            horarios = JsonConvert.DeserializeObject(Of OpeningHoursModel)(resultado.Data)
            gridHorarios.DataSource = New ComponentModel.BindingList(Of ShiftModel)(If(horarios.Shifts, New List(Of ShiftModel)))
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Try
            horarios.Shifts = CType(gridHorarios.DataSource, ComponentModel.BindingList(Of ShiftModel)).ToList()
            For Each turno In horarios.Shifts.Where(Function(t) t.Id = Guid.Empty)
                turno.Id = Guid.NewGuid()
            Next
            ' The client takes the shifts' array and adds the store itself.
            Dim resultado = controller.SetMerchantOpeningHours(JsonConvert.SerializeObject(horarios.Shifts))
            If Not resultado.Sucess Then Throw New Exception($"{resultado.CodeHttp} {resultado.MessageException}")
            DeliveryUtils.ShowInfo("Horários salvos.")
            Close()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

End Class
End Namespace
