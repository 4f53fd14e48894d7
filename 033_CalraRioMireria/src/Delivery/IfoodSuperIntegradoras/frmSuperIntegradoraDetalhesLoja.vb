' Fills a store-details form from the iFood API when it loads. It builds a ConfigModel from stored
' settings and a saved JSON token, then calls the ServiceController for merchants, status, details
' and interruptions in that order, deserializing each result's Data with Json.NET. Later steps can
' overwrite labels and icons set by earlier ones: status validations first, then opening hours,
' then any interruption covering the current time. Option Compare Text makes the = comparisons
' case-insensitive, while String.Equals calls stay ordinal.
Option Compare Text

Imports Newtonsoft.Json
Imports IFood.API
Imports IFood.API.IFoodModels
Imports IFood.API.Models
Imports IFood.API.Controllers

Namespace Delivery.IfoodSuperIntegradoras
Public Class frmSuperIntegradoraDetalhesLoja
    Private Sub frmSuperIntegradoraDetalhesLoja_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim config = New IFood.API.Models.ConfigModel With {
            .MerchantId = Global.Mireria.Configuracao.MireriaConfig.IFOOD_MerchanteId,
            .AmbienteHomologacao = Global.Mireria.Configuracao.MireriaConfig.IFOOD_Homologacao,
            .AutorizationCode = Global.Mireria.Configuracao.MireriaConfig.IFOOD_AtivationCode,
            .AutorizationCodeVerifier = Global.Mireria.Configuracao.MireriaConfig.IFOOD_AutrizationCodeVerifier
        }

        ' The stored token is JSON holding both tokens; they are copied into config before the
        ' controller is built from it.
        Dim AuthenticationModel As IFood.API.IFoodModels.Authentication.AuthenticationAuthorizationModel = JsonConvert.DeserializeObject(Of IFood.API.IFoodModels.Authentication.AuthenticationAuthorizationModel)(Global.Mireria.Configuracao.MireriaConfig.IFOOD_Token)
        config.Token = AuthenticationModel.accessToken
        config.RefreshToken = AuthenticationModel.refreshToken

        Dim controller = New IFood.API.Controllers.ServiceController(config)
        Dim result = controller.GetMerchants()

        Dim merchantList As List(Of MerchantModel) = JsonConvert.DeserializeObject(Of List(Of MerchantModel))(result.Data)

        ' Only the first merchant is shown; on an empty list the ?. operator leaves the labels
        ' with Nothing.
        lblLojaValue.Text = merchantList.FirstOrDefault()?.name
        lblRazaoSocialValue.Text = merchantList.FirstOrDefault()?.corporateName

        Dim resultStatus = controller.GetMerchantStatus()

        Dim merchantStatusList As List(Of MerchantStatusModel) = JsonConvert.DeserializeObject(Of List(Of MerchantStatusModel))(resultStatus.Data)

        ' Falls back to an empty list when there is no status entry or it has no validations, so
        ' the lookups and loop below simply find nothing.
        Dim merchantStatusValidationModel As List(Of MerchantStatusValidationModel) = If(merchantStatusList.FirstOrDefault()?.validations, New List(Of MerchantStatusValidationModel))

        ' Each ERROR validation shows its own message box, so two errors give two dialogs, and
        ' each one sets the status LED to red.
        For Each valid As MerchantStatusValidationModel In merchantStatusValidationModel.Where(Function(v) v.state.Equals("ERROR"))
            MessageBox.Show(Me, valid.message.subtitle, valid.message.title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            imgStatus.Image = My.Resources.led_circle_red_low
        Next

        Dim validationStatus As MerchantStatusValidationModel = merchantStatusValidationModel.FirstOrDefault(Function(s) s.code.Equals("is.connected.config"))

        If Not IsNothing(validationStatus) Then
            lblStatusLojaValue.Text = validationStatus.message.title

            ' Under Option Compare Text this matches "OK" in any letter case.
            If validationStatus.state = "OK" Then
                imgStatusDescricaoOK.Visible = True
                imgStatusLojaOK.Visible = True
            End If
        End If

        ' Cleared first so both labels stay blank when neither opening-hours code is present.
        lblDescricaoStatusLojaValue.Text = ""
        lblDiaDaSemanaHorarioValue.Text = ""
        ' "during" is checked first; only when it is absent does an "outside" entry switch the
        ' description icon to the cancel image and the LED to grey.
        Dim horario As MerchantStatusValidationModel = merchantStatusValidationModel.FirstOrDefault(Function(s) s.code.Equals("during.opening-hours.config"))
        If IsNothing(horario) Then
            horario = merchantStatusValidationModel.FirstOrDefault(Function(s) s.code.Equals("outside.opening-hours.config"))

            If Not IsNothing(horario) Then
                imgStatusDescricaoOK.Image = My.Resources.cancel
                imgStatusDescricaoOK.SizeMode = PictureBoxSizeMode.Zoom
                imgStatusDescricaoOK.Padding = New Padding(3, 0, 0, 0)
                imgStatusDescricaoOK.Size = New Size(16, 16)

                imgStatus.Image = My.Resources.led_circle_grey_low
            End If
        End If

        If Not IsNothing(horario) Then
            lblDescricaoStatusLojaValue.Text = horario.message.title
            lblDiaDaSemanaHorarioValue.Text = horario.message.subtitle
        End If

        Dim resultLojaDetails = controller.GetMerchantsDetails()

        If Not IsNothing(resultLojaDetails) Then
            Dim merchantAdress As MerchantAdressModel = JsonConvert.DeserializeObject(Of MerchantAdressModel)(resultLojaDetails.Data)

            lblEnderecoValue.Text = $"{merchantAdress.Address.Street}, {merchantAdress.Address.Number} - {merchantAdress.Address.District}"
            lblCidadeUFValue.Text = $"{merchantAdress.Address.City} - {merchantAdress.Address.Country}"
            lblCEPValue.Text = $"{merchantAdress.Address.PostalCode}"
        End If

        Dim resultInterruptions = controller.GetMerchantInterruptions()

        If Not IsNothing(resultInterruptions) Then
            Dim listInterruptions = JsonConvert.DeserializeObject(Of List(Of MerchantInterruptionModel))(resultInterruptions.Data)

            ' An empty list shows 0 and leaves pausasText as Nothing, so the text box ends up
            ' empty.
            lblNumeroPausasValue.Text = listInterruptions.Count
            txtPausasProgramadas.Text = ""
            Dim pausasText As String

            For Each inter As MerchantInterruptionModel In listInterruptions
                Dim inicio As Date = DateTime.Parse(inter.Start)
                Dim inicioStr As String = inicio.ToString("dd/MM', às' HH:mm")
                Dim fim As Date = DateTime.Parse(inter.End)
                Dim fimStr As String = fim.ToString("dd/MM', às' HH:mm")

                ' Every interruption spanning the current time overrides the description labels
                ' and icons, so if several overlap, the last one in the list wins.
                If Now >= inicio And Now <= fim Then
                    imgStatus.Image = My.Resources.led_circle_grey_low
                    imgStatusDescricaoOK.Image = My.Resources.led_circle_grey_low
                    imgStatusDescricaoOK.SizeMode = PictureBoxSizeMode.Zoom
                    imgStatusDescricaoOK.Padding = New Padding(3, 0, 0, 0)

                    lblDescricaoStatusLojaValue.Text = "Em pausa programada"
                    lblDiaDaSemanaHorarioValue.Text = $"De {inicioStr} até {fimStr}"
                End If

                Dim str As String = $"Dia {inicioStr} até {fimStr}"

                ' pausasText starts as Nothing, so the first entry is added without a line break
                ' and each later one is prefixed with vbNewLine, giving one line per interruption.
                If String.IsNullOrEmpty(pausasText) Then
                    pausasText += $"{str}"
                Else
                    pausasText += $"{vbNewLine}{str}"
                End If
            Next

            txtPausasProgramadas.Text = pausasText
        End If
    End Sub
End Class
End Namespace
