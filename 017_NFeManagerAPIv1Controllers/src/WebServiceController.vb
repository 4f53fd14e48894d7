' Builds and configures SOAP client proxies for the NFCe and NFe web services of the state tax
' hosts, chosen by a service value and by the UF in the configuration model. setWSObjects stores
' the configuration in the instance field, picks a generated proxy class, its header class and a
' two-entry URL array for the state, and passes them to setCabecalhoWS. That method fills the
' header, chooses the URL by environment, applies an optional base-URL override and attaches the
' client certificate. Back in setWSObjects, the timeout, the process-wide security protocol and an
' optional HTTP proxy are applied to the same object. The caller receives the proxy through the
' ByRef ObjWS parameter, and every NFe and NFeAN service value throws instead.
Imports System.Net
Imports System.Web.Services.Protocols

Public Class WebServiceController

    ''' <summary>
    ''' Shared message for the five states (CE, MS, MG, SP, SC) that every NFCe branch rejects. It
    ''' is thrown before any proxy is created, so the caller's ObjWS keeps whatever it already held.
    ''' </summary>
    Const MSG_NAO_PARTICIPANTE_NFCE As String = "A UF selecionada ainda não participa do Projeto NFCe."

    ''' <summary>
    ''' Configuration captured by setWSObjects. setCabecalhoWS later reads cUF, tpAmb and the
    ''' certificate fields from it, and the timeout, protocol and proxy steps read it too. A later
    ''' call on the same instance replaces it.
    ''' </summary>
    Private ObjConfig As Models.NFeConfigModel

    ''' <summary>
    ''' Leaves ObjConfig as Nothing. setCabecalhoWS dereferences that field, so the class works only
    ''' through setWSObjects, which assigns the field before anything else.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' Service selector for setWSObjects. Values 0 to 5, the NFCe_ ones, are the only values with a
    ''' branch that builds a proxy, and values 6 to 15 each reach a Throw. An integer cast to this
    ''' type outside 0 to 15 matches no Case and falls through to the timeout step with whatever
    ''' ObjWS the caller passed in.
    ''' </summary>
    Public Enum SERVICO_WS_ENUM
        NFCe_NFeAutorizacao = 0
        NFCe_NfeConsultaProtocolo = 1
        NFCe_NfeInutilizacao = 2
        NFCe_NFeRetAutorizacao = 3
        NFCe_NfeStatusServico = 4
        NFCe_RecepcaoEvento = 5
        NFe_NFeAutorizacao = 6
        NFe_NfeConsultaCadastro = 7
        NFe_NfeConsultaProtocolo = 8
        NFe_NfeInutilizacao = 9
        NFe_NFeRetAutorizacao = 10
        NFe_NfeStatusServico = 11
        NFe_RecepcaoEvento = 12
        NFeAN_RecepcaoEvento = 13
        NFeAN_NFeDistribuicaoDFe = 14
        NFeAN_NfeDownloadNF = 15
    End Enum

    ''' <summary>
    ''' The numbers match System.Net.SecurityProtocolType (Ssl3 = 48, Tls = 192), so a configured
    ''' value can be cast straight to it. setWSObjects writes it to
    ''' ServicePointManager.SecurityProtocol only when the value is non-zero. That setting is
    ''' static, so it applies to every later connection in the process, not just this proxy.
    ''' DefaultApp (0) leaves the current setting alone.
    ''' </summary>
    Public Enum WSSecurityProtocolType As Integer
        DefaultApp = 0
        Ssl3 = 48
        Tls = 192
        ''' <summary>
        ''' Bitwise union of both flags: 48 Or 192 = 240, which enables both protocols at once.
        ''' </summary>
        SSl3OrTls = Ssl3 Or Tls
    End Enum

    ''' <summary>
    ''' Fills the caller's ObjWS with a configured proxy. The steps run in order: store NFeConfig,
    ''' branch by service and then by UF, let setCabecalhoWS set the header, URL and certificate,
    ''' then set Timeout, protocol and proxy. Timeout is the configured receive timeout, or 10 when
    ''' that value is zero or negative, multiplied by 10000; 0 gives 100000 and 30 gives 300000.
    ''' Members are reached by late binding on Object, so a proxy class lacking Timeout, Proxy, Url
    ''' or ClientCertificates fails at run time.
    ''' </summary>
    Public Sub setWSObjects(ByRef NFeConfig As Models.NFeConfigModel,
                                    ByRef ObjWS As Object,
                                    ServicoWS As SERVICO_WS_ENUM)
        Try
            ' Starts as Nothing and is assigned in each branch that builds a proxy. Branches that
            ' throw never use it.
            Dim ObjCabecalho As Object = Nothing
            ' Must come before every setCabecalhoWS call below, because that method reads cUF,
            ' tpAmb and the certificate data from this field rather than from its arguments.
            Me.ObjConfig = NFeConfig
            '#SERVIÇOS DE NFCE
            Select Case ServicoWS
                ' Every NFCe service branch has the same shape. AM, PR, MT and RS have their own
                ' endpoints and generated proxy classes. CE, MS, MG, SP and SC throw, and any
                ' other UF falls to the SVRS endpoint.
                Case WebServiceController.SERVICO_WS_ENUM.NFCe_NfeStatusServico
                    Select Case NFeConfig.UF
                        Case "AM"
                            ' Entry 0 is the production host and entry 1 the homologation host.
                            ' setCabecalhoWS picks one with tpAmb minus one, so every array must
                            ' keep this order.
                            Dim Url() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeStatusServico2",
                                                                "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeStatusServico2"}
                            ' Assigning to the ByRef parameter replaces the caller's variable with
                            ' the new proxy. The header is a separate object from the same
                            ' generated namespace, and setCabecalhoWS attaches it to this proxy.
                            ObjWS = New wsNFCe_AM_NfeStatusServico.NfeStatusServico2
                            ObjCabecalho = New wsNFCe_AM_NfeStatusServico.nfeCabecMsg
                            ' Called only after both objects exist, because it writes into the
                            ' header and then sets Url and the certificate on the proxy.
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "PR"
                            ' PR uses version-3 service names, so its proxy class differs from the
                            ' version-2 classes of the other states. Its header type comes from
                            ' the same namespace, which keeps it assignable to that proxy's header
                            ' property.
                            Dim Url() As String = New String() {"https://nfce.fazenda.pr.gov.br/nfce/NFeStatusServico3",
                                                                "https://homologacao.nfce.fazenda.pr.gov.br/nfce/NFeStatusServico3"}
                            ObjWS = New wsNFCe_PR_NfeStatusServico.NfeStatusServico3
                            ObjCabecalho = New wsNFCe_PR_NfeStatusServico.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "MT"
                            Dim Url() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeStatusServico2",
                                                                "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeStatusServico2"}
                            ObjWS = New wsNFCe_MT_NfeStatusServico.NfeStatusServico2
                            ObjCabecalho = New wsNFCe_MT_NfeStatusServico.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "RS"
                            ' RS has its own state host, separate from the SVRS hosts in Case
                            ' Else, but both use the same .asmx path.
                            Dim Url() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx",
                                                                "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx"}
                            ObjWS = New wsNFCe_RS_NfeStatusServico.NfeStatusServico2
                            ObjCabecalho = New wsNFCe_RS_NfeStatusServico.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        ' Throws before ObjWS is assigned. The Catch below rethrows, so the caller
                        ' receives this message unchanged.
                        Case "CE"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "MS"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "MG"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "SP"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "SC"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        ' Catches every UF not listed above and routes it to the shared SVRS
                        ' endpoints with the SVRS proxy and header classes.
                        Case Else
                            Dim Url() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx",
                                                                "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx"}
                            ObjWS = New wsNFCe_SVRS_NfeStatusServico.NfeStatusServico2
                            ObjCabecalho = New wsNFCe_SVRS_NfeStatusServico.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")
                    End Select

                ' Same UF layout as the status branch. Only the endpoint paths and proxy classes
                ' change, and PR again uses its version-3 name.
                Case WebServiceController.SERVICO_WS_ENUM.NFCe_NFeAutorizacao
                    Select Case NFeConfig.UF
                        Case "AM"
                            Dim Url() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeAutorizacao",
                                                                "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeAutorizacao"}
                            ObjWS = New wsNFCe_AM_NFeAutorizacao.NfeAutorizacao
                            ObjCabecalho = New wsNFCe_AM_NFeAutorizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "PR"
                            Dim Url() As String = New String() {"https://nfce.fazenda.pr.gov.br/nfce/NFeAutorizacao3",
                                                                "https://homologacao.nfce.fazenda.pr.gov.br/nfce/NFeAutorizacao3"}
                            ObjWS = New wsNFCe_PR_NFeAutorizacao.NfeAutorizacao3
                            ObjCabecalho = New wsNFCe_PR_NFeAutorizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "MT"
                            Dim Url() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeAutorizacao",
                                                                "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeAutorizacao"}
                            ObjWS = New wsNFCe_MT_NFeAutorizacao.NfeAutorizacao
                            ObjCabecalho = New wsNFCe_MT_NFeAutorizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "RS"
                            Dim Url() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx",
                                                                "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx"}
                            ObjWS = New wsNFCe_RS_NFeAutorizacao.NfeAutorizacao
                            ObjCabecalho = New wsNFCe_RS_NFeAutorizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "CE"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "MS"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "MG"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "SP"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "SC"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case Else
                            Dim Url() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx",
                                                                "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx"}
                            ObjWS = New wsNFCe_SVRS_NFeAutorizacao.NfeAutorizacao
                            ObjCabecalho = New wsNFCe_SVRS_NFeAutorizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")
                    End Select

                ' Same UF mapping as the authorization branch but with the return-of-authorization
                ' endpoints. PR again has its own version-3 class.
                Case WebServiceController.SERVICO_WS_ENUM.NFCe_NFeRetAutorizacao
                    Select Case NFeConfig.UF
                        Case "AM"
                            Dim Url() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeRetAutorizacao",
                                                                "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeRetAutorizacao"}
                            ObjWS = New wsNFCe_AM_NFeRetAutorizacao.NfeRetAutorizacao
                            ObjCabecalho = New wsNFCe_AM_NFeRetAutorizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "PR"
                            Dim Url() As String = New String() {"https://nfce.fazenda.pr.gov.br/nfce/NFeRetAutorizacao3",
                                                                "https://homologacao.nfce.fazenda.pr.gov.br/nfce/NFeRetAutorizacao3"}
                            ObjWS = New wsNFCe_PR_NFeRetAutorizacao.NfeRetAutorizacao3
                            ObjCabecalho = New wsNFCe_PR_NFeRetAutorizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "MT"
                            Dim Url() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeRetAutorizacao",
                                                                "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeRetAutorizacao"}
                            ObjWS = New wsNFCe_MT_NFeRetAutorizacao.NfeRetAutorizacao
                            ObjCabecalho = New wsNFCe_MT_NFeRetAutorizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "RS"
                            Dim Url() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx",
                                                                "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx"}
                            ObjWS = New wsNFCe_RS_NFeRetAutorizacao.NfeRetAutorizacao
                            ObjCabecalho = New wsNFCe_RS_NFeRetAutorizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "CE"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "MS"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "MG"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "SP"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "SC"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case Else
                            Dim Url() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx",
                                                                "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx"}
                            ObjWS = New wsNFCe_SVRS_NFeRetAutorizacao.NfeRetAutorizacao
                            ObjCabecalho = New wsNFCe_SVRS_NFeRetAutorizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")
                    End Select

                ' AM, MT, RS and SVRS use the NfeConsulta2 classes, PR uses NfeConsulta3, and the
                ' same five states throw.
                Case WebServiceController.SERVICO_WS_ENUM.NFCe_NfeConsultaProtocolo
                    Select Case NFeConfig.UF
                        Case "AM"
                            Dim Url() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeConsulta2",
                                                                "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeConsulta2"}
                            ObjWS = New wsNFCe_AM_NfeConsultaProtocolo.NfeConsulta2
                            ObjCabecalho = New wsNFCe_AM_NfeConsultaProtocolo.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "PR"
                            Dim Url() As String = New String() {"https://nfce.fazenda.pr.gov.br/nfce/NFeConsulta3",
                                                                "https://homologacao.nfce.fazenda.pr.gov.br/nfce/NFeConsulta3"}
                            ObjWS = New wsNFCe_PR_NfeConsultaProtocolo.NfeConsulta3
                            ObjCabecalho = New wsNFCe_PR_NfeConsultaProtocolo.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "MT"
                            Dim Url() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeConsulta2",
                                                                "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeConsulta2"}
                            ObjWS = New wsNFCe_MT_NfeConsultaProtocolo.NfeConsulta2
                            ObjCabecalho = New wsNFCe_MT_NfeConsultaProtocolo.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "RS"
                            Dim Url() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx",
                                                                "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx"}
                            ObjWS = New wsNFCe_RS_NfeConsultaProtocolo.NfeConsulta2
                            ObjCabecalho = New wsNFCe_RS_NfeConsultaProtocolo.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "CE"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "MS"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "MG"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "SP"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "SC"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case Else
                            Dim Url() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx",
                                                                "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx"}
                            ObjWS = New wsNFCe_SVRS_NfeConsultaProtocolo.NfeConsulta2
                            ObjCabecalho = New wsNFCe_SVRS_NfeConsultaProtocolo.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")
                    End Select

                ' The only NFCe service whose header version differs from the default used by the
                ' other branches.
                Case WebServiceController.SERVICO_WS_ENUM.NFCe_RecepcaoEvento
                    ' Passed by name as versaoDados, so the header carries 1.00 instead of the
                    ' 3.10 default. SoapVersion stays at its default in these calls.
                    Dim VersaoCabecalho As String = "1.00"
                    Select Case NFeConfig.UF
                        Case "AM"
                            Dim Url() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/RecepcaoEvento",
                                                                "https://homnfce.sefaz.am.gov.br/nfce-services/services/RecepcaoEvento"}
                            ObjWS = New wsNFCe_AM_RecepcaoEvento.RecepcaoEvento
                            ObjCabecalho = New wsNFCe_AM_RecepcaoEvento.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, versaoDados:=VersaoCabecalho)

                        Case "PR"
                            Dim Url() As String = New String() {"https://nfce.fazenda.pr.gov.br/nfce/NFeRecepcaoEvento",
                                                                "https://homologacao.nfce.fazenda.pr.gov.br/nfce/NFeRecepcaoEvento"}
                            ObjWS = New wsNFCe_PR_RecepcaoEvento.RecepcaoEvento
                            ObjCabecalho = New wsNFCe_PR_RecepcaoEvento.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, versaoDados:=VersaoCabecalho)

                        Case "MT"
                            Dim Url() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/RecepcaoEvento",
                                                                "https://homologacao.sefaz.mt.gov.br/nfcews/services/RecepcaoEvento"}
                            ObjWS = New wsNFCe_MT_RecepcaoEvento.RecepcaoEvento
                            ObjCabecalho = New wsNFCe_MT_RecepcaoEvento.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, versaoDados:=VersaoCabecalho)

                        Case "RS"
                            Dim Url() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx",
                                                                "https://nfce-homologacao.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx"}
                            ObjWS = New wsNFCe_RS_RecepcaoEvento.RecepcaoEvento
                            ObjCabecalho = New wsNFCe_RS_RecepcaoEvento.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, versaoDados:=VersaoCabecalho)

                        Case "CE"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "MS"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "MG"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "SP"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "SC"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case Else
                            Dim Url() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx",
                                                                "https://nfce-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx"}
                            ObjWS = New wsNFCe_SVRS_RecepcaoEvento.RecepcaoEvento
                            ObjCabecalho = New wsNFCe_SVRS_RecepcaoEvento.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, versaoDados:=VersaoCabecalho)

                    End Select

                ' Same state mapping again: PR uses NfeInutilizacao3 and the other hosts use
                ' NfeInutilizacao2.
                Case WebServiceController.SERVICO_WS_ENUM.NFCe_NfeInutilizacao
                    Select Case NFeConfig.UF
                        Case "AM"
                            Dim Url() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeInutilizacao2",
                                                                "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeInutilizacao2"}
                            ObjWS = New wsNFCe_AM_NfeInutilizacao.NfeInutilizacao2
                            ObjCabecalho = New wsNFCe_AM_NfeInutilizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "PR"
                            Dim Url() As String = New String() {"https://nfce.fazenda.pr.gov.br/nfce/NFeInutilizacao3",
                                                                "https://homologacao.nfce.fazenda.pr.gov.br/nfce/NFeInutilizacao3"}
                            ObjWS = New wsNFCe_PR_NfeInutilizacao.NfeInutilizacao3
                            ObjCabecalho = New wsNFCe_PR_NfeInutilizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "MT"
                            Dim Url() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeInutilizacao2",
                                                                "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeInutilizacao2"}
                            ObjWS = New wsNFCe_MT_NfeInutilizacao.NfeInutilizacao2
                            ObjCabecalho = New wsNFCe_MT_NfeInutilizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "RS"
                            Dim Url() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx",
                                                                "https://nfce-homologacao.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx"}
                            ObjWS = New wsNFCe_RS_NfeInutilizacao.NfeInutilizacao2
                            ObjCabecalho = New wsNFCe_RS_NfeInutilizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")

                        Case "CE"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "MS"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "MG"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "SP"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case "SC"
                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case Else
                            Dim Url() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx",
                                                                "https://nfce-homologacao.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx"}
                            ObjWS = New wsNFCe_SVRS_NfeInutilizacao.NfeInutilizacao2
                            ObjCabecalho = New wsNFCe_SVRS_NfeInutilizacao.nfeCabecMsg
                            setCabecalhoWS(ObjWS, ObjCabecalho, Url, "3.10")
                    End Select

                    '#SERVIÇOS DE NFE
                Case WebServiceController.SERVICO_WS_ENUM.NFeAN_RecepcaoEvento
                    ' Each NFe and NFeAN value throws here before ObjWS is assigned, so none of
                    ' them gets a proxy, and the timeout and proxy steps are never reached.
                    Throw New Exception("Não implementado para esse servico: NFeAN_RecepcaoEvento")
                Case WebServiceController.SERVICO_WS_ENUM.NFeAN_NFeDistribuicaoDFe
                    Throw New Exception("Não implementado para esse servico: NFeAN_NFeDistribuicaoDFe")
                Case WebServiceController.SERVICO_WS_ENUM.NFeAN_NfeDownloadNF
                    Throw New Exception("Não implementado para esse servico: NFeAN_NfeDownloadNF")
                Case WebServiceController.SERVICO_WS_ENUM.NFe_NfeStatusServico
                    Throw New Exception("Não implementado para esse servico: NFe_NfeStatusServico")
                Case WebServiceController.SERVICO_WS_ENUM.NFe_NFeAutorizacao
                    Throw New Exception("Não implementado para esse servico: NFe_NFeAutorizacao")
                Case WebServiceController.SERVICO_WS_ENUM.NFe_NFeRetAutorizacao
                    Throw New Exception("Não implementado para esse servico: NFe_NFeRetAutorizacao")
                Case WebServiceController.SERVICO_WS_ENUM.NFe_NfeConsultaProtocolo
                    Throw New Exception("Não implementado para esse servico: NFe_NfeConsultaProtocolo")
                Case WebServiceController.SERVICO_WS_ENUM.NFe_RecepcaoEvento
                    Throw New Exception("Não implementado para esse servico: NFe_RecepcaoEvento")
                Case WebServiceController.SERVICO_WS_ENUM.NFe_NfeInutilizacao
                    Throw New Exception("Não implementado para esse servico: NFe_NfeInutilizacao")
                Case WebServiceController.SERVICO_WS_ENUM.NFe_NfeConsultaCadastro
                    Throw New Exception("Não implementado para esse servico: NFe_NfeConsultaCadastro")
            End Select

            'SETA O TIMEOUT DO WEBSERVICE
            ObjWS.Timeout = If(ObjConfig.WSReceiveTimeout <= 0, 10, ObjConfig.WSReceiveTimeout) * 10000 '1 seg = 1000

            'SETA O TIPO DE PROTOCOLO DE SEGURANÇA A USAR.
            If ObjConfig.WSSecurityProtocolType Then ServicePointManager.SecurityProtocol = CType(ObjConfig.WSSecurityProtocolType, SecurityProtocolType)

            'SETA UMA CONFIGURACAO DE PROXY PARA PODER USAR O FIDDLER E CAPTURAR O TRAFEGO DA TRANSMISSAO DA NFE"
            If ObjConfig.WSProxyEnable Then
                Dim myProxy As New WebProxy("http://" & ObjConfig.WSProxyAddress & ":" & ObjConfig.WSProxyPort)
                myProxy.BypassProxyOnLocal = ObjConfig.WSProxyBypassOnLocal
                myProxy.UseDefaultCredentials = ObjConfig.WSProxyUseDefaultWeb
                ' Explicit credentials are set only when a proxy user is configured. When set,
                ' they replace whatever the UseDefaultCredentials assignment above put in
                ' Credentials.
                If ObjConfig.WSProxyUser <> "" Then
                    myProxy.Credentials = New NetworkCredential(ObjConfig.WSProxyUser, ObjConfig.WSProxyPassword)
                End If
                ' Assigned only when proxying is enabled. Otherwise the proxy object keeps its own
                ' default Proxy setting.
                ObjWS.Proxy = myProxy
            End If

        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace and nothing is wrapped, so every
            ' failure, including the not-participating and not-implemented messages, reaches the
            ' caller unchanged.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Finishes a proxy built by setWSObjects by setting its header, SOAP version, endpoint and
    ''' client certificate. It reads ObjConfig, so it must run after setWSObjects has stored the
    ''' configuration. The Url array must hold the production address at index 0 and the
    ''' homologation address at index 1.
    ''' </summary>
    Private Sub setCabecalhoWS(ByRef ObjWS As Object,
                                       ByRef ObjCab As Object,
                                       Url() As String,
                                       Optional SoapVersion As SoapProtocolVersion = Nothing,
                                       Optional versaoDados As String = "3.10")
        Try
            ' With a header present, cUF comes from the configuration and versaoDados from the
            ' argument, and the header is then attached through the proxy's nfeCabecMsgValue
            ' property. Every shown caller passes a freshly created header, so this block runs for
            ' each of them.
            If Not ObjCab Is Nothing Then
                ObjCab.cUF = ObjConfig.cUF
                ObjCab.versaoDados = versaoDados
                ObjWS.nfeCabecMsgValue = ObjCab
            End If

            ' A new certificate controller is created on every call, and the certificate it
            ' returns is added to the proxy below.
            Dim ObjCertificado As New CertificadoController

            ' Nothing for an enum parameter is 0, which is SoapProtocolVersion.Default. So the
            ' proxy's SoapVersion is overwritten only when the caller passes a non-zero value.
            If SoapVersion <> Nothing Then
                ObjWS.SoapVersion = SoapVersion
            End If
            ' tpAmb 1 gives Url(0) and 2 gives Url(1). Integer.Parse throws FormatException on
            ' non-numeric text, and any other number falls outside the two-entry array and throws
            ' IndexOutOfRangeException. When SefazUrlBase is filled, its trailing slashes are
            ' trimmed before the chosen URL's path, which starts with a slash, is appended. The
            ' query string of the chosen URL is dropped because AbsolutePath excludes it.
            ObjWS.Url = Url(Integer.Parse(Uteis.nz(ObjConfig.tpAmb, "2")) - 1)
            ' A configuração SefazUrlBase, quando preenchida, leva todos os clientes a outro servidor (mesmo caminho).
            If My.Settings.SefazUrlBase <> "" Then ObjWS.Url = My.Settings.SefazUrlBase.TrimEnd("/"c) & New Uri(ObjWS.Url).AbsolutePath
            ' Runs after any URL override. It adds the certificate obtained from the configured
            ' certificate, type and password to this proxy's ClientCertificates.
            ObjWS.ClientCertificates.Add(ObjCertificado.getCertificado(ObjConfig.Certificado, ObjConfig.CertificadoTipo, ObjConfig.CertificadoSenha, True))
        Catch ex As Exception
            ' Rethrows unchanged, so certificate, parse and index errors reach setWSObjects, whose
            ' own Catch passes them on to its caller.
            Throw
        End Try
    End Sub

End Class
