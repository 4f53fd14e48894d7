' Creates the SOAP client for one fiscal web service call and prepares it for sending. The service
' kind picks a group, and within that group the UF from the configuration picks a state-run,
' shared (SVRS, SVAN, SVC) or national client class with its production and homologation
' addresses. Branches for the older layouts also create a header object. Each branch then hands
' the client, header, address pair, SOAP version and layout version to setCabecalhoWS. The client
' then gets the configured timeout, the process-wide TLS choice and an optional proxy, all read
' from the ObjConfig field. Combinations that are not supported throw instead of returning a
' client.
Option Explicit On
Imports System.Security.Cryptography.X509Certificates
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.Web.Services

Imports NFeManager.API.wsMDFe_MG_RecepcaoMDFe
Imports NFeManager.API.wsMDFe_SVRS_RecepcaoMDFe
Imports NFeManager.API.wsNFe4_PR_NfeAutorizacao
Imports NFeManager.API.wsNFe_AN_RecepcaoEvento
Imports System.Net

Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.Xml


Namespace Controllers
Partial Public Class WebServiceController
#Region "Webservices Function"

    ''' <summary>
    ''' Fills ObjWS, passed by reference, with a client for ServicoWS under NFeConfig.UF. Both the
    ''' endpoint choice and the transport settings come from the configuration, so the caller must
    ''' pass one whose UF, timeout and proxy values are already set. ObjWS is typed Object, so the
    ''' caller has to know which client type the chosen branch creates before it calls that client's
    ''' operations. NFeConfig is passed ByRef but is never reassigned here; only its reference is
    ''' copied into ObjConfig.
    ''' </summary>
    Public Sub setWSObjects(ByRef NFeConfig As Models.NFeConfigModel, ByRef ObjWS As Object, ByVal ServicoWS As SERVICO_WS_ENUM)
        ' Exceptions can come from the deliberate "not participating" or "not implemented" throws
        ' in the branches, from setCabecalhoWS, or from the late-bound property sets at the end.
        ' All of them leave through the Catch. Nothing is undone on failure: ObjConfig already
        ' holds the new configuration, and ObjWS may already hold a client created before the step
        ' that failed.
        Try
            ' Local header object, so a header from an earlier call cannot carry over into this
            ' one. Only the 3.10-era branches and the 1.00 and 2.00 national or cadastro branches
            ' assign it. The NFCe4, NFe4 and national 4.00 branches never do, so for them it is
            ' still Nothing when passed to setCabecalhoWS.
            Dim ObjWS_Cabecalho As Object = Nothing

            ' Stored in the class field before the switch, so the steps after it read this same
            ' configuration. The timeout step treats WSReceiveTimeout as seconds: zero or negative
            ' becomes 40, and the value is multiplied by 1000. For example, 0 gives 40000 and 25
            ' gives 25000. When WSSecurityProtocolType is not DefaultApp, its value is written to
            ' ServicePointManager.SecurityProtocol, which is process-wide and affects every later
            ' outgoing connection, not just this client. Because the field is set first, even a
            ' call that throws for an unsupported UF leaves ObjConfig pointing at this
            ' configuration.
            ObjConfig = NFeConfig

            ' Dispatch on the service kind, with no Case Else at this level. A ServicoWS value
            ' that none of the Cases below lists creates no client. ObjWS then keeps whatever the
            ' caller passed in, and the timeout, TLS and proxy steps act on that object, or fail
            ' with a null reference if it was Nothing.
            Select Case ServicoWS

#Region "NFCe"
                ' NFC-e status, 3.10 generation. AM, PR, MT and RS have their own endpoints, CE,
                ' MS, MG, SP and SC are rejected, and every other UF goes to the SVRS client. The
                ' same split repeats in the other NFC-e 3.10 groups, except authorization, where
                ' CE has a branch of its own.
                Case SERVICO_WS_ENUM.NFCe_NfeStatusServico

                    ' Matches the UF text exactly as stored in the configuration, with no trimming
                    ' here. A code with surrounding spaces, an empty UF or an unknown code is not
                    ' rejected; it is routed to Case Else.
                    Select Case NFeConfig.UF

                        Case "AM"

                            ' Two-element address array. As the host names show, the first entry
                            ' is the production address and the second the homologation address.
                            ' The branches keep that order, and the array goes to setCabecalhoWS
                            ' unchanged, so a branch listing them the other way round would be the
                            ' odd one out among all the others.
                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeStatusServico2", "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeStatusServico2"}

                            ' Assigning to the ByRef parameter is what returns the client. The
                            ' caller's variable now refers to this new instance, and the
                            ' setCabecalhoWS call and the transport settings at the end all act on
                            ' it.
                            ObjWS = New wsNFCe_AM_NfeStatusServico.NfeStatusServico2()
                            ' The header class comes from the same generated namespace as the
                            ' client class. A header taken from another namespace would hand
                            ' setCabecalhoWS a header type that does not belong to this client.
                            ObjWS_Cabecalho = New wsNFCe_AM_NfeStatusServico.nfeCabecMsg()

                            ' Client, header, address pair, SOAP version and layout version text
                            ' are passed together, so whatever setCabecalhoWS configures on the
                            ' client and header is based on exactly these values. In this group
                            ' the SOAP version is Default and the version text is "3.10".
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            ' PR's generated class ends in 3 where the other states' classes end
                            ' in 2. Each branch must name the class its own namespace declares, so
                            ' class names cannot be copied across states even for the same
                            ' service.
                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.pr.gov.br/nfce/NFeStatusServico3", "https://homologacao.nfce.fazenda.pr.gov.br/nfce/NFeStatusServico3"}

                            ObjWS = New wsNFCe_PR_NfeStatusServico.NfeStatusServico3()
                            ObjWS_Cabecalho = New wsNFCe_PR_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeStatusServico2", "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeStatusServico2"}

                            ObjWS = New wsNFCe_MT_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFCe_MT_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            ' RS has its own host, separate from the shared SVRS host used in Case
                            ' Else, and its own client and header classes, even though both serve
                            ' the same status operation.
                            Dim ArrayUrls() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx"}

                            ObjWS = New wsNFCe_RS_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFCe_RS_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        ' These states get no client for NFC-e 3.10 status. The exception carries
                        ' the MSG_NAO_PARTICIPANTE_NFCE text and passes through the Catch
                        ' unchanged. ObjWS was not assigned before the Throw, so the caller's
                        ' variable keeps its previous value.
                        Case "CE", "MS", "MG", "SP", "SC"

                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case Else

                            ' Fallback for every UF not matched above. A state that needs its own
                            ' endpoints must get a Case placed before this one; otherwise it keeps
                            ' using these SVRS addresses.
                            Dim ArrayUrls() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx"}

                            ObjWS = New wsNFCe_SVRS_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFCe_SVRS_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NFC-e authorization, 3.10 generation. Unlike the status group, CE has a branch
                ' of its own here, so only four states are rejected.
                Case SERVICO_WS_ENUM.NFCe_NFeAutorizacao

                    Select Case NFeConfig.UF

                        Case "AM"

                            ' AM's authorization addresses share the host of its status service
                            ' but use a different path. The address pair and the client class
                            ' change together when a branch is moved to another endpoint.
                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeAutorizacao", "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeAutorizacao"}

                            ObjWS = New wsNFCe_AM_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFCe_AM_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.pr.gov.br/nfce/NFeAutorizacao3", "https://homologacao.nfce.fazenda.pr.gov.br/nfce/NFeAutorizacao3"}

                            ObjWS = New wsNFCe_PR_NFeAutorizacao.NfeAutorizacao3()
                            ObjWS_Cabecalho = New wsNFCe_PR_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeAutorizacao", "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeAutorizacao"}

                            ObjWS = New wsNFCe_MT_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFCe_MT_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx"}

                            ObjWS = New wsNFCe_RS_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFCe_RS_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ce.gov.br/nfce4/services/NFeAutorizacao4", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx"}
                            'vai para nota 4.0 SEFAZ CE

                            ObjWS = New wsNFCe_RS_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFCe_RS_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        ' This rejection list is one state shorter than in the other NFC-e 3.10
                        ' groups because CE is handled above. Select Case stops at the first
                        ' matching label, so a UF listed both here and in an earlier Case would
                        ' never reach this Throw.
                        Case "MS", "MG", "SP", "SC"

                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case Else

                            ' SVRS fallback for authorization. It uses the same address path
                            ' naming as the RS branch, but the class comes from the SVRS
                            ' namespace.
                            Dim ArrayUrls() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx"}

                            ObjWS = New wsNFCe_SVRS_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFCe_SVRS_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NFC-e authorization result lookup, 3.10 generation. Its state split is the same
                ' as in the status group: AM, PR, MT and RS have their own endpoints and the five
                ' listed states are rejected.
                Case SERVICO_WS_ENUM.NFCe_NFeRetAutorizacao

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeRetAutorizacao", "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeRetAutorizacao"}

                            ObjWS = New wsNFCe_AM_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFCe_AM_NFeRetAutorizacao.nfeCabecMsg()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.pr.gov.br/nfce/NFeRetAutorizacao3", "https://homologacao.nfce.fazenda.pr.gov.br/nfce/NFeRetAutorizacao3"}

                            ' PR again uses a class ending in 3, NfeRetAutorizacao3, paired with
                            ' the matching PR header class.
                            ObjWS = New wsNFCe_PR_NFeRetAutorizacao.NfeRetAutorizacao3()
                            ObjWS_Cabecalho = New wsNFCe_PR_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeRetAutorizacao", "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeRetAutorizacao"}

                            ObjWS = New wsNFCe_MT_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFCe_MT_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx"}

                            ObjWS = New wsNFCe_RS_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFCe_RS_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        ' Same five states rejected as in the status group; no result-lookup
                        ' client is created for them.
                        Case "CE", "MS", "MG", "SP", "SC"

                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx"}

                            ObjWS = New wsNFCe_SVRS_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFCe_SVRS_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NFC-e protocol lookup, 3.10 generation. AM, MT, RS and Case Else use
                ' NfeConsulta2 classes, while PR uses NfeConsulta3. The class suffix follows each
                ' namespace, not the version text, which is "3.10" in every branch of this group.
                Case SERVICO_WS_ENUM.NFCe_NfeConsultaProtocolo

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeConsulta2", "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeConsulta2"}

                            ObjWS = New wsNFCe_AM_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFCe_AM_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.pr.gov.br/nfce/NFeConsulta3", "https://homologacao.nfce.fazenda.pr.gov.br/nfce/NFeConsulta3"}

                            ObjWS = New wsNFCe_PR_NfeConsultaProtocolo.NfeConsulta3()
                            ObjWS_Cabecalho = New wsNFCe_PR_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeConsulta2", "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeConsulta2"}

                            ObjWS = New wsNFCe_MT_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFCe_MT_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx"}

                            ObjWS = New wsNFCe_RS_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFCe_RS_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        ' Rejected states for protocol lookup; the exception reaches the caller
                        ' unchanged and no client is built.
                        Case "CE", "MS", "MG", "SP", "SC"

                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx"}

                            ObjWS = New wsNFCe_SVRS_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFCe_SVRS_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NFC-e event submission, 3.10 generation. Events carry their own layout version,
                ' separate from the document layout, so every branch in this group passes the
                ' versao local instead of "3.10".
                Case SERVICO_WS_ENUM.NFCe_RecepcaoEvento

                    ' Declared inside this Case, so it exists only for this group. The NFCe4 and
                    ' NF-e 3.10 event groups declare their own.
                    Dim versao As String = "1.00"

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/RecepcaoEvento", "https://homnfce.sefaz.am.gov.br/nfce-services/services/RecepcaoEvento"}

                            ObjWS = New wsNFCe_AM_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFCe_AM_RecepcaoEvento.nfeCabecMsg()

                            ' setCabecalhoWS receives "1.00" here, the event version, rather than
                            ' the document layout version used by the other NFC-e 3.10 groups.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.pr.gov.br/nfce/NFeRecepcaoEvento", "https://homologacao.nfce.fazenda.pr.gov.br/nfce/NFeRecepcaoEvento"}

                            ObjWS = New wsNFCe_PR_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFCe_PR_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/RecepcaoEvento", "https://homologacao.sefaz.mt.gov.br/nfcews/services/RecepcaoEvento"}

                            ObjWS = New wsNFCe_MT_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFCe_MT_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx"}

                            ObjWS = New wsNFCe_RS_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFCe_RS_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        ' Same five rejected states as for status, so no event client exists for
                        ' them in the 3.10 generation.
                        Case "CE", "MS", "MG", "SP", "SC"

                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case Else

                            ' SVRS event fallback, using the same version text as the state
                            ' branches above.
                            Dim ArrayUrls() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx", "https://nfce-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx"}

                            ObjWS = New wsNFCe_SVRS_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFCe_SVRS_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                    End Select

                ' NFC-e Inutilizacao, 3.10 generation. It has the same state split as status and
                ' passes "3.10" in every branch.
                Case SERVICO_WS_ENUM.NFCe_NfeInutilizacao

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeInutilizacao2", "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeInutilizacao2"}

                            ObjWS = New wsNFCe_AM_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFCe_AM_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.pr.gov.br/nfce/NFeInutilizacao3", "https://homologacao.nfce.fazenda.pr.gov.br/nfce/NFeInutilizacao3"}

                            ' PR's class here is NfeInutilizacao3, matching the 3-suffix naming PR
                            ' uses across its 3.10 NFC-e services.
                            ObjWS = New wsNFCe_PR_NfeInutilizacao.NfeInutilizacao3()
                            ObjWS_Cabecalho = New wsNFCe_PR_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeInutilizacao2", "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeInutilizacao2"}

                            ObjWS = New wsNFCe_MT_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFCe_MT_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx"}

                            ObjWS = New wsNFCe_RS_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFCe_RS_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        ' Rejected states for Inutilizacao; as in the other 3.10 NFC-e groups, the
                        ' Throw occurs before any assignment to ObjWS.
                        Case "CE", "MS", "MG", "SP", "SC"

                            Throw New Exception(MSG_NAO_PARTICIPANTE_NFCE)

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx", "https://nfce-homologacao.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx"}

                            ObjWS = New wsNFCe_SVRS_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFCe_SVRS_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

#End Region

#Region "NFCe4"

                ' NFC-e 4.00 status. From here on the 4.00 branches create only the client, so
                ' ObjWS_Cabecalho is still Nothing when passed on. The state list is wider than in
                ' 3.10: CE, MS, MG, SP and GO have their own endpoints, SC is no longer rejected
                ' and falls to Case Else, and no 4.00 NFC-e group throws for any UF.
                Case SERVICO_WS_ENUM.NFCe4_NfeStatusServico

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeStatusServico4", "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeStatusServico4"}

                            ' AM's 4.00 client class carries a Soap suffix. The name is dictated
                            ' by its generated namespace and must be used as it stands.
                            ObjWS = New wsNFCe4_AM_NfeStatusServico.NfeStatusServico4Soap()

                            ' The version text passed in the NFC-e 4.00 status group is "3.10",
                            ' the same value used in the 3.10 groups.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            ' PR's 4.00 addresses use a different host name from its 3.10
                            ' addresses, so the two generations cannot share an address pair.
                            Dim ArrayUrls() As String = New String() {"https://nfce.sefa.pr.gov.br/nfce/NFeStatusServico4", "https://homologacao.nfce.sefa.pr.gov.br/nfce/NFeStatusServico4"}

                            ObjWS = New wsNFCe4_PR_NFeStatusServico.NFeStatusServico4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeStatusServico4", "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeStatusServico4"}

                            ObjWS = New wsNFCe4_MT_NfeStatusServico.NfeStatusServico4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico4.asmx", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico4.asmx"}

                            ' The RS NFC-e branch reuses the NF-e 4.00 RS client class. Only its
                            ' address pair, which keeps the NFC-e host, differs from the NF-e 4.00
                            ' RS branch.
                            ObjWS = New wsNFe4_RS_NfeStatusServico.NfeStatusServico4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ce.gov.br/nfce4/services/NFeStatusServico4", "https://nfceh.sefaz.ce.gov.br/nfce4/services/NFeStatusServico4"}

                            ObjWS = New wsNFCe4_CE_NFeStatusServico.NFeStatusServico4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ms.gov.br/ws/NFeStatusServico4", "https://hom.nfce.sefaz.ms.gov.br/ws/NFeStatusServico4"}

                            ObjWS = New wsNFCe4_MS_NFeStatusServico4.NFeStatusServico4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.mg.gov.br/nfce/services/NFeStatusServico4", "https://hnfce.fazenda.mg.gov.br/nfce/services/NFeStatusServico4"}

                            ObjWS = New wsNFCe4_MG_NFeStatusServico.NFeStatusServico4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.sp.gov.br/ws/NFeStatusServico4.asmx", "https://homologacao.nfce.fazenda.sp.gov.br/ws/NFeStatusServico4.asmx"}

                            ' The SP NFC-e branch also reuses an NF-e 4.00 SP client class, but it
                            ' passes the Default SOAP version. Every NF-e SP branch in this method
                            ' passes Soap12.
                            ObjWS = New wsNFe4_SP_nfestatusservico.NFeStatusServico4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            ' GO's NFC-e 4.00 addresses point at its NF-e host, with a client
                            ' class from the NFCe4 GO namespace.
                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/NFeStatusServico4", "https://homolog.sefaz.go.gov.br/nfe/services/NFeStatusServico4"}

                            ObjWS = New wsNFCe4_GO_NFeStatusServico.NFeStatusServico4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            ' Fallback for SC and every other UF without a Case here. In this
                            ' group no UF is rejected, so an empty or unknown code also gets the
                            ' SVRS client.
                            Dim ArrayUrls() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico4.asmx", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico4.asmx"}

                            ObjWS = New wsNFCe4_SVRS_NfeStatusServico.NfeStatusServico4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NFC-e 4.00 authorization, with the same state split as 4.00 status and no header
                ' object.
                Case SERVICO_WS_ENUM.NFCe4_NFeAutorizacao

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeAutorizacao4", "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeAutorizacao4"}

                            ObjWS = New wsNFCe4_AM_NfeAutorizacao.NfeAutorizacao4Soap()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefa.pr.gov.br/nfce/NFeAutorizacao4", "https://homologacao.nfce.sefa.pr.gov.br/nfce/NFeAutorizacao4"}

                            ' PR's 4.00 class is NFeAutorizacao4, with a 4 suffix where its 3.10
                            ' classes end in 3.
                            ObjWS = New wsNFCe4_PR_NFeAutorizacao.NFeAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeAutorizacao4", "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeAutorizacao4"}

                            ObjWS = New wsNFCe4_MT_NfeAutorizacao.NfeAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_RS_NFeAutorizacao.NfeAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ce.gov.br/nfce4/services/NFeAutorizacao4", "https://nfceh.sefaz.ce.gov.br/nfce4/services/NFeAutorizacao4"}

                            ObjWS = New wsNFCe4_CE_NFeAutorizacao.NFeAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ms.gov.br/ws/NFeAutorizacao4", "https://hom.nfce.sefaz.ms.gov.br/ws/NFeAutorizacao4"}

                            ' MS takes its authorization client from an _Alternativo namespace,
                            ' unlike its status client. Each branch must use the namespace
                            ' generated for its own endpoint.
                            ObjWS = New wsNFCe4_MS_NFeAutorizacao4_Alternativo.NFeAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")


                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.mg.gov.br/nfce/services/NFeAutorizacao4", "https://hnfce.fazenda.mg.gov.br/nfce/services/NFeAutorizacao4"}

                            ObjWS = New wsNFCe4_MG_NFeAutorizacao.NFeAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.sp.gov.br/ws/NFeAutorizacao4.asmx", "https://homologacao.nfce.fazenda.sp.gov.br/ws/NFeAutorizacao4.asmx"}

                            ' SP reuses the NF-e 4.00 SP authorization class with the NFC-e
                            ' address pair, again with the Default SOAP version.
                            ObjWS = New wsNFe4_SP_NFeAutorizacao.NFeAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/NFeAutorizacao4", "https://homolog.sefaz.go.gov.br/nfe/services/NFeAutorizacao4"}

                            ObjWS = New wsNFCe4_GO_NFeAutorizacao.NFeAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            ' SVRS fallback for NFC-e 4.00 authorization; states without their own
                            ' Case, SC included, send here.
                            Dim ArrayUrls() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx"}

                            ObjWS = New wsNFCe4_SVRS_NFeAutorizacao.NFeAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NFC-e 4.00 authorization result lookup, with the same state list as 4.00
                ' authorization. A UF therefore sends and queries its batches at the same kind of
                ' server.
                Case SERVICO_WS_ENUM.NFCe4_NFeRetAutorizacao

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeRetAutorizacao4", "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeRetAutorizacao4"}

                            ObjWS = New wsNFCe4_AM_NfeRetAutorizacao.NfeRetAutorizacao4Soap()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefa.pr.gov.br/nfce/NFeRetAutorizacao4", "https://homologacao.nfce.sefa.pr.gov.br/nfce/NFeRetAutorizacao4"}

                            ObjWS = New wsNFCe4_PR_NFeRetAutorizacao.NFeRetAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeRetAutorizacao4", "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeRetAutorizacao4"}

                            ObjWS = New wsNFCe4_MT_NfeRetAutorizacao.NfeRetAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_RS_NFeRetAutorizacao.NfeRetAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ce.gov.br/nfce4/services/NFeRetAutorizacao4", "https://nfceh.sefaz.ce.gov.br/nfce4/services/NFeRetAutorizacao4"}

                            ObjWS = New wsNFCe4_CE_NFeRetAutorizacao.NFeRetAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ms.gov.br/ws/NFeRetAutorizacao4", "https://hom.nfce.sefaz.ms.gov.br/ws/NFeRetAutorizacao4"}

                            ' MS again uses an _Alternativo namespace for its result-lookup
                            ' client.
                            ObjWS = New wsNFCe4_MS_NFeRetAutorizacao4_Alternativo.NFeRetAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.mg.gov.br/nfce/services/NFeRetAutorizacao4", "https://hnfce.fazenda.mg.gov.br/nfce/services/NFeRetAutorizacao4"}

                            ObjWS = New wsNFCe4_MG_NFeRetAutorizacao.NFeRetAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.sp.gov.br/ws/NFeRetAutorizacao4.asmx", "https://homologacao.nfce.fazenda.sp.gov.br/ws/NFeRetAutorizacao4.asmx"}

                            ' SP reuses the NF-e 4.00 SP result-lookup class with the NFC-e
                            ' addresses and the Default SOAP version.
                            ObjWS = New wsNFe4_SP_NFeRetAutorizacao.NFeRetAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/NFeRetAutorizacao4", "https://homolog.sefaz.go.gov.br/nfe/services/NFeRetAutorizacao4"}

                            ObjWS = New wsNFCe4_GO_NFeRetAutorizacao.NFeRetAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx"}

                            ObjWS = New wsNFCe4_SVRS_NFeRetAutorizacao.NFeRetAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NFC-e 4.00 protocol lookup. AM keeps its Soap-suffixed class, and MS here uses a
                ' namespace without the _Alternativo suffix.
                Case SERVICO_WS_ENUM.NFCe4_NfeConsultaProtocolo

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeConsulta4", "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeConsulta4"}

                            ObjWS = New wsNFCe4_AM_NfeConsulta.NfeConsulta4Soap()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefa.pr.gov.br/nfce/NFeConsultaProtocolo4", "https://homologacao.nfce.sefa.pr.gov.br/nfce/NFeConsultaProtocolo4"}

                            ObjWS = New wsNFCe4_PR_NFeConsultaProtocolo.NFeConsultaProtocolo4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeConsulta4", "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeConsulta4"}

                            ObjWS = New wsNFCe4_MT_NfeConsulta.NfeConsulta4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx"}

                            ObjWS = New wsNFe4_RS_NfeConsulta.NfeConsulta4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ce.gov.br/nfce4/services/NFeConsultaProtocolo4", "https://nfceh.sefaz.ce.gov.br/nfce4/services/NFeConsultaProtocolo4"}

                            ObjWS = New wsNFCe4_CE_NFeConsultaProtocolo.NFeConsultaProtocolo4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ms.gov.br/ws/NFeConsultaProtocolo4", "https://hom.nfce.sefaz.ms.gov.br/ws/NFeConsultaProtocolo4"}

                            ObjWS = New wsNFCe4_MS_NFeConsultaProtocolo4.NFeConsultaProtocolo4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.mg.gov.br/nfce/services/NFeConsultaProtocolo4", "https://hnfce.fazenda.mg.gov.br/nfce/services/NFeConsultaProtocolo4"}

                            ObjWS = New wsNFCe4_MG_NFeConsultaProtocolo.NFeConsultaProtocolo4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.sp.gov.br/ws/NFeConsultaProtocolo4.asmx", "https://homologacao.nfce.fazenda.sp.gov.br/ws/NFeConsultaProtocolo4.asmx"}

                            ObjWS = New wsNFe4_SP_NFeConsultaProtocolo.NFeConsultaProtocolo4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/NFeConsultaProtocolo4", "https://homolog.sefaz.go.gov.br/nfe/services/NFeConsultaProtocolo4"}

                            ObjWS = New wsNFCe4_GO_NFeConsultaProtocolo.NFeConsultaProtocolo4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx", "https://nfce-homologacao.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx"}

                            ' The SVRS fallback's class is NFeConsultaProtocolo4, although its
                            ' namespace is spelled NfeConsulta. The two names come from the
                            ' generated code and do not follow a common pattern.
                            ObjWS = New wsNFCe4_SVRS_NfeConsulta.NFeConsultaProtocolo4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NFC-e 4.00 event submission. It again declares a versao local of "1.00" for the
                ' event layout, and the AM, PR, MT, RS and CE branches and the fallback pass it.
                Case SERVICO_WS_ENUM.NFCe4_RecepcaoEvento

                    Dim versao As String = "1.00"

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/RecepcaoEvento4", "https://homnfce.sefaz.am.gov.br/nfce-services/services/RecepcaoEvento4"}

                            ObjWS = New wsNFCe4_AM_RecepcaoEvento.RecepcaoEvento4Soap()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefa.pr.gov.br/nfce/NFeRecepcaoEvento4", "https://homologacao.nfce.sefa.pr.gov.br/nfce/NFeRecepcaoEvento4"}

                            ' PR's 4.00 event client is NFeRecepcaoEvento4, while AM and MT use
                            ' classes named RecepcaoEvento4 or RecepcaoEvento4Soap.
                            ObjWS = New wsNFCe4_PR_NFeRecepcaoEvento.NFeRecepcaoEvento4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/RecepcaoEvento4", "https://homologacao.sefaz.mt.gov.br/nfcews/services/RecepcaoEvento4"}

                            ObjWS = New wsNFCe4_MT_RecepcaoEvento.RecepcaoEvento4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx"}

                            ObjWS = New wsNFe4_RS_recepcaoevento.RecepcaoEvento4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ce.gov.br/nfce4/services/NFeRecepcaoEvento4", "https://nfceh.sefaz.ce.gov.br/nfce4/services/NFeRecepcaoEvento4"}

                            ObjWS = New wsNFCe4_CE_NFeRecepcaoEvento.NFeRecepcaoEvento4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ms.gov.br/ws/NFeRecepcaoEvento4", "https://hom.nfce.sefaz.ms.gov.br/ws/NFeRecepcaoEvento4"}

                            ' MS uses an _Alternativo namespace for events as well, matching its
                            ' authorization and result-lookup branches.
                            ObjWS = New wsNFCe4_MS_NFeRecepcaoEvento4_Alternativo.NFeRecepcaoEvento4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.mg.gov.br/nfce/services/NFeRecepcaoEvento4", "https://hnfce.fazenda.mg.gov.br/nfce/services/NFeRecepcaoEvento4"}

                            ObjWS = New wsNFCe4_MG_NFeRecepcaoEvento.NFeRecepcaoEvento4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.sp.gov.br/ws/NFeRecepcaoEvento4.asmx", "https://homologacao.nfce.fazenda.sp.gov.br/ws/NFeRecepcaoEvento4.asmx"}

                            ObjWS = New wsNFe4_SP_RecepcaoEvento.NFeRecepcaoEvento4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/NFeRecepcaoEvento4", "https://homolog.sefaz.go.gov.br/nfe/services/NFeRecepcaoEvento4"}

                            ObjWS = New wsNFCe4_GO_NFeRecepcaoEvento.NFeRecepcaoEvento4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx", "https://nfce-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx"}

                            ' SVRS fallback for NFC-e 4.00 events. Its namespace name is lowercase
                            ' while the class name is mixed case.
                            ObjWS = New wsNFCe4_SVRS_recepcaoevento.NFeRecepcaoEvento4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                    End Select

                ' NFC-e 4.00 Inutilizacao, with the same nine own-endpoint states plus the SVRS
                ' fallback as the other NFC-e 4.00 groups.
                Case SERVICO_WS_ENUM.NFCe4_NfeInutilizacao

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.am.gov.br/nfce-services/services/NfeInutilizacao4", "https://homnfce.sefaz.am.gov.br/nfce-services/services/NfeInutilizacao4"}

                            ObjWS = New wsNFCe4_AM_NfeInutilizacao.NfeInutilizacao4Soap()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefa.pr.gov.br/nfce/NFeInutilizacao4", "https://homologacao.nfce.sefa.pr.gov.br/nfce/NFeInutilizacao4"}

                            ObjWS = New wsNFCe4_PR_NFeInutilizacao.NFeInutilizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.mt.gov.br/nfcews/services/NfeInutilizacao4", "https://homologacao.sefaz.mt.gov.br/nfcews/services/NfeInutilizacao4"}

                            ObjWS = New wsNFCe4_MT_NfeInutilizacao.NfeInutilizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx", "https://nfce-homologacao.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx"}

                            ObjWS = New wsNFe4_RS_nfeinutilizacao.NfeInutilizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ce.gov.br/nfce4/services/NFeInutilizacao4", "https://nfceh.sefaz.ce.gov.br/nfce4/services/NFeInutilizacao4"}

                            ObjWS = New wsNFCe4_CE_NFeInutilizacao.NFeInutilizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfce.sefaz.ms.gov.br/ws/NFeInutilizacao4", "https://hom.nfce.sefaz.ms.gov.br/ws/NFeInutilizacao4"}

                            ' MS again uses the _Alternativo namespace here, so of the six NFC-e
                            ' 4.00 groups its status and protocol-lookup clients are the only ones
                            ' taken from a non-alternative namespace.
                            ObjWS = New wsNFCe4_MS_NFeInutilizacao4_Alternativo.NFeInutilizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.mg.gov.br/nfce/services/NFeInutilizacao4", "https://hnfce.fazenda.mg.gov.br/nfce/services/NFeInutilizacao4"}

                            ObjWS = New wsNFCe4_MG_NFeInutilizacao.NFeInutilizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfce.fazenda.sp.gov.br/ws/NFeInutilizacao4.asmx", "https://homologacao.nfce.fazenda.sp.gov.br/ws/NFeInutilizacao4.asmx"}

                            ObjWS = New wsNFe4_SP_NFeInutilizacao.NFeInutilizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/NFeInutilizacao4", "https://homolog.sefaz.go.gov.br/nfe/services/NFeInutilizacao4"}

                            ObjWS = New wsNFCe4_GO_NFeInutilizacao.NFeInutilizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfce.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx", "https://nfce-homologacao.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx"}

                            ' SVRS fallback for NFC-e 4.00 Inutilizacao, with the version text
                            ' "3.10".
                            ObjWS = New wsNFCe4_SVRS_nfeinutilizacao.NFeInutilizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

#End Region

#Region "NFe Serviços avulsos Nacionais"

                ' National event service. There is no UF switch, so every state gets the same
                ' national address pair, a header object and the event version "1.00".
                Case SERVICO_WS_ENUM.NFeAN_RecepcaoEvento

                    Dim ArrayUrls() As String = New String() {"https://www.nfe.fazenda.gov.br/RecepcaoEvento/RecepcaoEvento.asmx", "https://hom.nfe.fazenda.gov.br/RecepcaoEvento/RecepcaoEvento.asmx"}

                    ObjWS = New wsNFe_AN_RecepcaoEvento.RecepcaoEvento()
                    ObjWS_Cabecalho = New wsNFe_AN_RecepcaoEvento.nfeCabecMsg()

                    setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "1.00")

                ' Distribution service. No header class is created and Nothing is passed directly
                ' as the header, so the local header variable plays no part in this branch.
                Case SERVICO_WS_ENUM.NFeAN_NFeDistribuicaoDFe
                    Dim ArrayUrls() As String = New String() {"https://www1.nfe.fazenda.gov.br/NFeDistribuicaoDFe/NFeDistribuicaoDFe.asmx", "https://hom.nfe.fazenda.gov.br/NFeDistribuicaoDFe/NFeDistribuicaoDFe.asmx"}

                    ObjWS = New wsNFe_AN_NFeDistribuicaoDFe.NFeDistribuicaoDFe()

                    setCabecalhoWS(ObjWS, Nothing, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                ' National download service. Like the national event service, it uses a header
                ' object and version "1.00" and has no per-state choice.
                Case SERVICO_WS_ENUM.NFeAN_NfeDownloadNF

                    Dim ArrayUrls() As String = New String() {"https://www.nfe.fazenda.gov.br/NfeDownloadNF/NfeDownloadNF.asmx", "https://hom.nfe.fazenda.gov.br/NfeDownloadNF/NfeDownloadNF.asmx"}

                    ObjWS = New wsNFe_AN_NfeDownloadNF.NfeDownloadNF()
                    ObjWS_Cabecalho = New wsNFe_AN_NfeDownloadNF.nfeCabecMsg()

                    setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "1.00")

#End Region

#Region "NFe Serviços Estaduais"

                ' NF-e status, 3.10 generation. AM, BA, CE, GO, MG, MS, MT, PE, PR, RS and SP have
                ' their own endpoints, MA and PA share the SVAN client, and every other UF goes to
                ' SVRS. No UF is rejected in this group.
                Case SERVICO_WS_ENUM.NFe_NfeStatusServico

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/NfeStatusServico2", "https://homnfe.sefaz.am.gov.br/services2/services/NfeStatusServico2"}

                            ObjWS = New wsNFe_AM_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFe_AM_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/NfeStatusServico/NfeStatusServico.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/NfeStatusServico/NfeStatusServico.asmx"}

                            ' BA's class has no numeric suffix, NfeStatusServico, unlike most
                            ' states whose class ends in 2.
                            ObjWS = New wsNFe_BA_NfeStatusServico.NfeStatusServico()
                            ObjWS_Cabecalho = New wsNFe_BA_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ce.gov.br/nfe2/services/NfeStatusServico2", "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeStatusServico2"}

                            ObjWS = New wsNFe_CE_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFe_CE_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeStatusServico2", "https://homolog.sefaz.go.gov.br/nfe/services/v2/NfeStatusServico2"}

                            ObjWS = New wsNFe_GO_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFe_GO_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/NfeStatus2", "https://hnfe.fazenda.mg.gov.br/nfe2/services/NfeStatusServico2"}

                            ' MG takes its NF-e status client and header from an _Alternativo
                            ' namespace; both must come from that same namespace.
                            ObjWS = New wsNFe_MG_NFeStatusServico_Alternativo.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFe_MG_NFeStatusServico_Alternativo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.ms.gov.br/producao/services2/NfeStatusServico2", "https://homologacao.nfe.ms.gov.br/homologacao/services2/NfeStatusServico2"}

                            ObjWS = New wsNFe_MS_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFe_MS_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeStatusServico2", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeStatusServico2"}

                            ObjWS = New wsNFe_MT_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFe_MT_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeStatusServico2", "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NfeStatusServico2"}

                            ObjWS = New wsNFe_PE_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFe_PE_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.pr.gov.br/nfe/NFeStatusServico3", "https://homologacao.nfe.fazenda.pr.gov.br/nfe/NFeStatusServico3"}

                            ' PR's NF-e status client ends in 3, mirroring its NFC-e 3.10 naming.
                            ObjWS = New wsNFe_PR_NfeStatusServico.NfeStatusServico3()
                            ObjWS_Cabecalho = New wsNFe_PR_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx", "https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx"}

                            ObjWS = New wsNFe_RS_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFe_RS_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/nfestatusservico2.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfestatusservico2.asmx"}

                            ObjWS = New wsNFe_SP_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFe_SP_NfeStatusServico.nfeCabecMsg()
                            ' In the NF-e groups only the SP branches pass Soap12; every other
                            ' branch passes Default. The SOAP version is therefore a per-branch
                            ' argument to setCabecalhoWS, not a global setting.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "3.10")

                        ' MA and PA share one Case and the SVAN client; comma-separated labels
                        ' match either value.
                        Case "MA", "PA"

                            Dim ArrayUrls() As String = New String() {"https://www.sefazvirtual.fazenda.gov.br/NfeStatusServico2/NfeStatusServico2.asmx", "https://hom.sefazvirtual.fazenda.gov.br/NfeStatusServico2/NfeStatusServico2.asmx"}

                            ObjWS = New wsNFe_SVAN_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFe_SVAN_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx"}

                            ' SVRS fallback for NF-e 3.10 status; a UF not listed above, empty or
                            ' unknown, lands here.
                            ObjWS = New wsNFe_SVRS_NfeStatusServico.NfeStatusServico2()
                            ObjWS_Cabecalho = New wsNFe_SVRS_NfeStatusServico.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NF-e authorization, 3.10 generation, with the same state split as NF-e status.
                Case SERVICO_WS_ENUM.NFe_NFeAutorizacao

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/NfeAutorizacao", "https://homnfe.sefaz.am.gov.br/services2/services/NfeAutorizacao"}

                            ObjWS = New wsNFe_AM_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_AM_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/NfeAutorizacao/NfeAutorizacao.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/NfeAutorizacao/NfeAutorizacao.asmx"}

                            ObjWS = New wsNFe_BA_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_BA_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ce.gov.br/nfe2/services/NfeAutorizacao", "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeAutorizacao"}

                            ObjWS = New wsNFe_CE_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_CE_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeAutorizacao", "https://homolog.sefaz.go.gov.br/nfe/services/v2/NfeAutorizacao"}

                            ObjWS = New wsNFe_GO_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_GO_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/NfeAutorizacao", "https://hnfe.fazenda.mg.gov.br/nfe2/services/NfeAutorizacao"}

                            ObjWS = New wsNFe_MG_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_MG_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.ms.gov.br/producao/services2/NfeAutorizacao", "https://homologacao.nfe.ms.gov.br/homologacao/services2/NfeAutorizacao"}

                            ObjWS = New wsNFe_MS_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_MS_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeAutorizacao", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeAutorizacao"}

                            ObjWS = New wsNFe_MT_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_MT_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeAutorizacao", "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NfeAutorizacao"}

                            ObjWS = New wsNFe_PE_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_PE_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.pr.gov.br/nfe/NFeAutorizacao3", "https://homologacao.nfe.fazenda.pr.gov.br/nfe/NFeAutorizacao3"}

                            ' PR's authorization class is NfeAutorizacao3, paired with the header
                            ' class from the same PR namespace.
                            ObjWS = New wsNFe_PR_NFeAutorizacao.NfeAutorizacao3()
                            ObjWS_Cabecalho = New wsNFe_PR_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx", "https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx"}

                            ObjWS = New wsNFe_RS_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_RS_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/nfeautorizacao.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeautorizacao.asmx"}

                            ObjWS = New wsNFe_SP_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_SP_NFeAutorizacao.nfeCabecMsg()

                            ' SP again passes Soap12 for authorization.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "3.10")

                        Case "MA", "PA"

                            Dim ArrayUrls() As String = New String() {"https://www.sefazvirtual.fazenda.gov.br/NfeAutorizacao/NfeAutorizacao.asmx", "https://hom.sefazvirtual.fazenda.gov.br/NfeAutorizacao/NfeAutorizacao.asmx"}

                            ' SVAN client for MA and PA, created with its own header class.
                            ObjWS = New wsNFe_SVAN_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_SVAN_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx"}

                            ObjWS = New wsNFe_SVRS_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_SVRS_NFeAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' Contingency authorization does not use each state's own server. The listed
                ' states go to SVRS; all others, including SP, RS, MG and any unknown UF, go to
                ' the SVC national contingency client.
                Case SERVICO_WS_ENUM.NFeContingencia_NFeAutorizacao

                    Select Case NFeConfig.UF

                        Case "AM", "BA", "CE", "GO", "MA", "MS", "MT", "PA", "PE", "PI", "PR"         'Estados que são atendidos pelo SVRS para nota de contingencia 
                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx"}

                            ' These are the same SVRS client and addresses as the Case Else branch
                            ' of normal authorization; only the set of states routed here differs.
                            ObjWS = New wsNFe_SVRS_NFeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_SVRS_NFeAutorizacao.nfeCabecMsg()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        ' SVC contingency fallback. An empty or unknown UF gets this client for
                        ' contingency, while in normal authorization it gets SVRS.
                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://www.svc.fazenda.gov.br/NfeAutorizacao/NfeAutorizacao.asmx", "https://hom.svc.fazenda.gov.br/NfeAutorizacao/NfeAutorizacao.asmx"}

                            ObjWS = New wsNFe_SVCAN_NfeAutorizacao.NfeAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_SVCAN_NfeAutorizacao.nfeCabecMsg()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NF-e authorization result lookup, 3.10 generation, with the same state split as
                ' authorization so a batch is queried at the server that received it.
                Case SERVICO_WS_ENUM.NFe_NFeRetAutorizacao

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/NfeRetAutorizacao", "https://homnfe.sefaz.am.gov.br/services2/services/NfeRetAutorizacao"}

                            ObjWS = New wsNFe_AM_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_AM_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/NfeRetAutorizacao/NfeRetAutorizacao.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/NfeRetAutorizacao/NfeRetAutorizacao.asmx"}

                            ObjWS = New wsNFe_BA_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_BA_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ce.gov.br/nfe2/services/NfeRetAutorizacao", "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeRetAutorizacao"}

                            ObjWS = New wsNFe_CE_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_CE_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeRetAutorizacao", "https://homolog.sefaz.go.gov.br/nfe/services/v2/NfeRetAutorizacao"}

                            ObjWS = New wsNFe_GO_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_GO_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/NfeRetAutorizacao", "https://hnfe.fazenda.mg.gov.br/nfe2/services/NfeRetAutorizacao"}

                            ObjWS = New wsNFe_MG_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_MG_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.ms.gov.br/producao/services2/NfeRetAutorizacao", "https://homologacao.nfe.ms.gov.br/homologacao/services2/NfeRetAutorizacao"}

                            ObjWS = New wsNFe_MS_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_MS_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeRetAutorizacao", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeRetAutorizacao"}

                            ObjWS = New wsNFe_MT_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_MT_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeRetAutorizacao", "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NfeRetAutorizacao"}

                            ObjWS = New wsNFe_PE_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_PE_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.pr.gov.br/nfe/NFeRetAutorizacao3", "https://homologacao.nfe.fazenda.pr.gov.br/nfe/NFeRetAutorizacao3"}

                            ObjWS = New wsNFe_PR_NFeRetAutorizacao.NfeRetAutorizacao3()
                            ObjWS_Cabecalho = New wsNFe_PR_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx", "https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx"}

                            ObjWS = New wsNFe_RS_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_RS_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/nferetautorizacao.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nferetautorizacao.asmx"}

                            ObjWS = New wsNFe_SP_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_SP_NFeRetAutorizacao.nfeCabecMsg()

                            ' SP result lookup also passes Soap12.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "3.10")

                        Case "MA", "PA"

                            Dim ArrayUrls() As String = New String() {"https://www.sefazvirtual.fazenda.gov.br/NfeRetAutorizacao/NfeRetAutorizacao.asmx", "https://hom.sefazvirtual.fazenda.gov.br/NfeRetAutorizacao/NfeRetAutorizacao.asmx"}

                            ObjWS = New wsNFe_SVAN_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_SVAN_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx"}

                            ObjWS = New wsNFe_SVRS_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_SVRS_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' Contingency result lookup uses the same state list as contingency authorization,
                ' so a batch sent through SVRS or SVC is looked up at the same server. The two
                ' lists only stay in step if they are edited together.
                Case SERVICO_WS_ENUM.NFeContingencia_NFeRetAutorizacao

                    Select Case NFeConfig.UF

                        Case "AM", "BA", "CE", "GO", "MA", "MS", "MT", "PA", "PE", "PI", "PR"         'Estados que são atendidos pelo SVRS para nota de contingencia 
                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx"}

                            ObjWS = New wsNFe_SVRS_NFeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_SVRS_NFeRetAutorizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://www.svc.fazenda.gov.br/NfeRetAutorizacao/NfeRetAutorizacao.asmx", "https://hom.svc.fazenda.gov.br/NfeRetAutorizacao/NfeRetAutorizacao.asmx"}

                            ' SVC result-lookup client for every UF not in the SVRS contingency
                            ' list.
                            ObjWS = New wsNFe_SVCAN_NfeRetAutorizacao.NfeRetAutorizacao()
                            ObjWS_Cabecalho = New wsNFe_SVCAN_NfeRetAutorizacao.nfeCabecMsg()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NF-e protocol lookup, 3.10 generation. BA's class is NfeConsulta and PR's
                ' NfeConsulta3; the other state branches use NfeConsulta2.
                Case SERVICO_WS_ENUM.NFe_NfeConsultaProtocolo

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/NfeConsulta2", "https://homnfe.sefaz.am.gov.br/services2/services/NfeConsulta2"}

                            ObjWS = New wsNFe_AM_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFe_AM_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/NfeConsulta/NfeConsulta.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/NfeConsulta/NfeConsulta.asmx"}

                            ObjWS = New wsNFe_BA_NfeConsultaProtocolo.NfeConsulta()
                            ObjWS_Cabecalho = New wsNFe_BA_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ce.gov.br/nfe2/services/NfeConsulta2", "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeConsulta2"}

                            ObjWS = New wsNFe_CE_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFe_CE_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeConsulta2", "https://homolog.sefaz.go.gov.br/nfe/services/v2/NfeConsulta2"}

                            ObjWS = New wsNFe_GO_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFe_GO_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/NfeConsulta2", "https://hnfe.fazenda.mg.gov.br/nfe2/services/NfeConsulta2"}

                            ObjWS = New wsNFe_MG_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFe_MG_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.ms.gov.br/producao/services2/NfeConsulta2", "https://homologacao.nfe.ms.gov.br/homologacao/services2/NfeConsulta2"}

                            ObjWS = New wsNFe_MS_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFe_MS_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeConsulta2", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeConsulta2"}

                            ObjWS = New wsNFe_MT_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFe_MT_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeConsulta2", "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NfeConsulta2"}

                            ObjWS = New wsNFe_PE_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFe_PE_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.pr.gov.br/nfe/NFeConsulta3", "https://homologacao.nfe.fazenda.pr.gov.br/nfe/NFeConsulta3"}

                            ObjWS = New wsNFe_PR_NfeConsultaProtocolo.NfeConsulta3()
                            ObjWS_Cabecalho = New wsNFe_PR_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx", "https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx"}

                            ObjWS = New wsNFe_RS_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFe_RS_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/nfeconsulta2.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeconsulta2.asmx"}

                            ObjWS = New wsNFe_SP_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFe_SP_NfeConsultaProtocolo.nfeCabecMsg()

                            ' SP protocol lookup passes Soap12, as in every NF-e SP branch.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "3.10")

                        Case "MA", "PA"

                            Dim ArrayUrls() As String = New String() {"https://www.sefazvirtual.fazenda.gov.br/NfeConsulta2/NfeConsulta2.asmx", "https://hom.sefazvirtual.fazenda.gov.br/NfeConsulta2/NfeConsulta2.asmx"}

                            ObjWS = New wsNFe_SVAN_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFe_SVAN_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx"}

                            ObjWS = New wsNFe_SVRS_NfeConsultaProtocolo.NfeConsulta2()
                            ObjWS_Cabecalho = New wsNFe_SVRS_NfeConsultaProtocolo.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NF-e event submission, 3.10 generation. A versao local of "1.00" is declared for
                ' the branches that pass it.
                Case SERVICO_WS_ENUM.NFe_RecepcaoEvento

                    Dim versao As String = "1.00"      'Ambiente Nacional

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/RecepcaoEvento", "https://homnfe.sefaz.am.gov.br/services2/services/RecepcaoEvento"}

                            ObjWS = New wsNFe_AM_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_AM_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/sre/recepcaoevento.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/sre/recepcaoevento.asmx"}

                            ' BA's event address path differs in layout from its other services,
                            ' but it uses the same client-plus-header pattern.
                            ObjWS = New wsNFe_BA_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_BA_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ce.gov.br/nfe2/services/RecepcaoEvento", "https://nfeh.sefaz.ce.gov.br/nfe2/services/RecepcaoEvento"}

                            ObjWS = New wsNFe_CE_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_CE_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/v2/RecepcaoEvento", "https://homolog.sefaz.go.gov.br/nfe/services/v2/RecepcaoEvento"}

                            ObjWS = New wsNFe_GO_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_GO_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/RecepcaoEvento", "https://hnfe.fazenda.mg.gov.br/nfe2/services/RecepcaoEvento"}

                            ObjWS = New wsNFe_MG_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_MG_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.ms.gov.br/producao/services2/RecepcaoEvento", "https://homologacao.nfe.ms.gov.br/homologacao/services2/RecepcaoEvento"}

                            ObjWS = New wsNFe_MS_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_MS_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/RecepcaoEvento", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/RecepcaoEvento"}

                            ObjWS = New wsNFe_MT_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_MT_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "PE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/RecepcaoEvento", "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/RecepcaoEvento"}

                            ObjWS = New wsNFe_PE_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_PE_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.pr.gov.br/nfe/NFeRecepcaoEvento", "https://homologacao.nfe.fazenda.pr.gov.br/nfe/NFeRecepcaoEvento"}

                            ObjWS = New wsNFe_PR_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_PR_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx", "https://nfe-homologacao.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx"}

                            ObjWS = New wsNFe_RS_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_RS_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/recepcaoevento.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/recepcaoevento.asmx"}

                            ObjWS = New wsNFe_SP_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_SP_RecepcaoEvento.nfeCabecMsg()
                            ' SP passes Soap12 together with the event versao.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, versao)

                        Case "MA", "PA"

                            Dim ArrayUrls() As String = New String() {"https://www.sefazvirtual.fazenda.gov.br/RecepcaoEvento/RecepcaoEvento.asmx", "https://hom.sefazvirtual.fazenda.gov.br/RecepcaoEvento/RecepcaoEvento.asmx"}

                            ' SVAN event client for MA and PA, passing the same event versao.
                            ObjWS = New wsNFe_SVAN_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_SVAN_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx"}

                            ObjWS = New wsNFe_SVRS_RecepcaoEvento.RecepcaoEvento()
                            ObjWS_Cabecalho = New wsNFe_SVRS_RecepcaoEvento.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, versao)

                    End Select

                ' NF-e Inutilizacao, 3.10 generation, with the same state split as status. BA's
                ' class has no numeric suffix and PR's ends in 3.
                Case SERVICO_WS_ENUM.NFe_NfeInutilizacao

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/NfeInutilizacao2", "https://homnfe.sefaz.am.gov.br/services2/services/NfeInutilizacao2"}

                            ObjWS = New wsNFe_AM_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFe_AM_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/NfeInutilizacao/NfeInutilizacao.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/NfeInutilizacao/NfeInutilizacao.asmx"}

                            ObjWS = New wsNFe_BA_NfeInutilizacao.NfeInutilizacao()
                            ObjWS_Cabecalho = New wsNFe_BA_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ce.gov.br/nfe2/services/NfeInutilizacao2", "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeInutilizacao2"}

                            ObjWS = New wsNFe_CE_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFe_CE_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeInutilizacao2", "https://homolog.sefaz.go.gov.br/nfe/services/v2/NfeInutilizacao2"}

                            ObjWS = New wsNFe_GO_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFe_GO_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/NfeInutilizacao2", "https://hnfe.fazenda.mg.gov.br/nfe2/services/NfeInutilizacao2"}

                            ObjWS = New wsNFe_MG_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFe_MG_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.ms.gov.br/producao/services2/NfeInutilizacao2", "https://homologacao.nfe.ms.gov.br/homologacao/services2/NfeInutilizacao2"}

                            ObjWS = New wsNFe_MS_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFe_MS_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeInutilizacao2", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeInutilizacao2"}

                            ObjWS = New wsNFe_MT_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFe_MT_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeInutilizacao2", "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NfeInutilizacao2"}

                            ObjWS = New wsNFe_PE_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFe_PE_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.pr.gov.br/nfe/NFeInutilizacao3", "https://homologacao.nfe.fazenda.pr.gov.br/nfe/NFeInutilizacao3"}

                            ObjWS = New wsNFe_PR_NfeInutilizacao.NfeInutilizacao3()
                            ObjWS_Cabecalho = New wsNFe_PR_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx", "https://nfe-homologacao.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx"}

                            ObjWS = New wsNFe_RS_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFe_RS_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")


                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/nfeinutilizacao2.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeinutilizacao2.asmx"}

                            ObjWS = New wsNFe_SP_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFe_SP_NfeInutilizacao.nfeCabecMsg()

                            ' SP Inutilizacao passes Soap12.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "3.10")

                        Case "MA", "PA"

                            Dim ArrayUrls() As String = New String() {"https://www.sefazvirtual.fazenda.gov.br/NfeInutilizacao2/NfeInutilizacao2.asmx", "https://hom.sefazvirtual.fazenda.gov.br/NfeInutilizacao2/NfeInutilizacao2.asmx"}

                            ObjWS = New wsNFe_SVAN_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFe_SVAN_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx"}

                            ObjWS = New wsNFe_SVRS_NfeInutilizacao.NfeInutilizacao2()
                            ObjWS_Cabecalho = New wsNFe_SVRS_NfeInutilizacao.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' Cadastro lookup, 3.10 generation. Every branch that builds a client passes
                ' version "2.00". MA and PA are rejected with an exception instead of being routed
                ' to SVAN, and other unlisted states get the SVRS client.
                Case SERVICO_WS_ENUM.NFe_NfeConsultaCadastro 'Modelo 55 e 57

                    Select Case NFeConfig.UF
                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/CadConsultaCadastro2", "https://homnfe.sefaz.am.gov.br/services2/services/CadConsultaCadastro2"}

                            ' AM's cadastro client and header come from a namespace separate from
                            ' its other NF-e services, each with its own generated types.
                            ObjWS = New wsNFe_AM_NfeConsultaCadastro.CadConsultaCadastro2()
                            ObjWS_Cabecalho = New wsNFe_AM_NfeConsultaCadastro.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/nfenw/CadConsultaCadastro2.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/nfenw/CadConsultaCadastro2.asmx"}
                            ObjWS = New wsNFe_BA_NfeConsultaCadastro.CadConsultaCadastro2()
                            ObjWS_Cabecalho = New wsNFe_BA_NfeConsultaCadastro.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "CE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ce.gov.br/nfe2/services/CadConsultaCadastro2", "https://nfeh.sefaz.ce.gov.br/nfe2/services/CadConsultaCadastro2"}

                            ObjWS = New wsNFe_CE_NfeConsultaCadastro.CadConsultaCadastro2()
                            ObjWS_Cabecalho = New wsNFe_CE_NfeConsultaCadastro.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/v2/CadConsultaCadastro2", "https://homolog.sefaz.go.gov.br/nfe/services/v2/CadConsultaCadastro2"}

                            ObjWS = New wsNFe_GO_NfeConsultaCadastro.CadConsultaCadastro2()
                            ObjWS_Cabecalho = New wsNFe_GO_NfeConsultaCadastro.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/cadconsultacadastro2", "https://hnfe.fazenda.mg.gov.br/nfe2/services/cadconsultacadastro2"}

                            ObjWS = New wsNFe_MG_NfeConsultaCadastro.CadConsultaCadastro2()
                            ObjWS_Cabecalho = New wsNFe_MG_NfeConsultaCadastro.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.ms.gov.br/producao/services2/CadConsultaCadastro2", "https://homologacao.nfe.ms.gov.br/homologacao/services2/CadConsultaCadastro2"}

                            ObjWS = New wsNFe_MS_NfeConsultaCadastro.CadConsultaCadastro2()
                            ObjWS_Cabecalho = New wsNFe_MS_NfeConsultaCadastro.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/CadConsultaCadastro2", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/CadConsultaCadastro2"}

                            ObjWS = New wsNFe_MT_NfeConsultaCadastro.CadConsultaCadastro2()
                            ObjWS_Cabecalho = New wsNFe_MT_NfeConsultaCadastro.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "PE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/CadConsultaCadastro2", "https://nfe.sefaz.pe.gov.br/nfe-service/services/CadConsultaCadastro2"}

                            ObjWS = New wsNFe_PE_NfeConsultaCadastro.CadConsultaCadastro2()
                            ObjWS_Cabecalho = New wsNFe_PE_NfeConsultaCadastro.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.pr.gov.br/nfe/CadConsultaCadastro2", "https://homologacao.nfe.fazenda.pr.gov.br/nfe/CadConsultaCadastro2"}

                            ObjWS = New wsNFe_PR_NfeConsultaCadastro.CadConsultaCadastro2()
                            ObjWS_Cabecalho = New wsNFe_PR_NfeConsultaCadastro.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://cad.sefazrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro2.asmx", "https://cad.sefazrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro2.asmx"}

                            ObjWS = New wsNFe_RS_NfeConsultaCadastro.CadConsultaCadastro2()
                            ObjWS_Cabecalho = New wsNFe_RS_NfeConsultaCadastro.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/cadconsultacadastro2.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/cadconsultacadastro2.asmx"}

                            ObjWS = New wsNFe_SP_NfeConsultaCadastro.CadConsultaCadastro2()
                            ObjWS_Cabecalho = New wsNFe_SP_NfeConsultaCadastro.nfeCabecMsg()

                            ' SP cadastro passes Soap12 with version "2.00".
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "2.00")

                        Case "MA", "PA"
                            ' MA and PA get no cadastro client; the message goes to the caller
                            ' through the Catch unchanged.
                            Throw New Exception("UF Não implementada")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://cad.svrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro2.asmx", "https://cad.svrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro2.asmx"}

                            ' SVRS cadastro fallback for states not listed above.
                            ObjWS = New wsNFe_SVRS_NfeConsultaCadastro.CadConsultaCadastro2()
                            ObjWS_Cabecalho = New wsNFe_SVRS_NfeConsultaCadastro.nfeCabecMsg()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                    End Select

#End Region

#Region "NFe 4 Serviços avulsos Nacionais"

                ' National 4.00 event service. No header object is created, and this is the only
                ' branch that passes version "4.00".
                Case SERVICO_WS_ENUM.NFe4AN_RecepcaoEvento

                    Dim ArrayUrls() As String = New String() {"https://www.nfe.fazenda.gov.br/NFeRecepcaoEvento4/NFeRecepcaoEvento4.asmx", "https://hom.nfe.fazenda.gov.br/NFeRecepcaoEvento4/NFeRecepcaoEvento4.asmx"}

                    ObjWS = New wsNFe4_AN_NFeRecepcaoEvento.NFeRecepcaoEvento4()
                    setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "4.00")

                ' Distribution and download have no 4.00 client here and throw at once. The NFeAN_
                ' entries above are the ones that build clients for these services.
                Case SERVICO_WS_ENUM.NFe4AN_NFeDistribuicaoDFe

                    Throw New Exception("Não implementado para esse servico: NFeAN_NFeDistribuicaoDFe")

                Case SERVICO_WS_ENUM.NFe4AN_NfeDownloadNF

                    Throw New Exception("Não implementado para esse servico: NFeAN_NfeDownloadNF")

#End Region

#Region "NFe4 Serviços Estaduais"

                ' NF-e 4.00 status. Only MA goes to SVAN in the 4.00 groups: PA has no Case and
                ' lands on SVRS, and CE has no branch and also uses SVRS. No header object is
                ' created in these groups.
                Case SERVICO_WS_ENUM.NFe4_NfeStatusServico

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/NfeStatusServico4", "https://homnfe.sefaz.am.gov.br/services2/services/NfeStatusServico4"}

                            ObjWS = New wsNFe4_AM_NfeStatusServico.NfeStatusServico4Soap()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/NFeStatusServico4/NFeStatusServico4.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/NFeStatusServico4/NFeStatusServico4.asmx"}

                            ObjWS = New wsNFe4_BA_NFeStatusServico.NFeStatusServico4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/NFeStatusServico4", "https://homolog.sefaz.go.gov.br/nfe/services/NFeStatusServico4"}

                            ObjWS = New wsNFe4_GO_NFeStatusServico.NFeStatusServico4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/NFeStatusServico4", "https://hnfe.fazenda.mg.gov.br/nfe2/services/NFeStatusServico4"}

                            ' MG's 4.00 status client comes from an _Alternativo namespace, as do
                            ' its 4.00 authorization, result, lookup, event and Inutilizacao
                            ' clients.
                            ObjWS = New wsNFe4_MG_NFeStatusServico_Alternativo.NFeStatusServico4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ms.gov.br/ws/NFeStatusServico4", "https://hom.nfe.sefaz.ms.gov.br/ws/NFeStatusServico4"}

                            ObjWS = New wsNFe4_MS_NFeStatusServico4.NFeStatusServico4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            ' MT's 4.00 address pair keeps the same v2 path segment as its 3.10
                            ' branches.
                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeStatusServico4", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeStatusServico4"}

                            ObjWS = New wsNFe4_MT_NfeStatusServico.NfeStatusServico4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/NFeStatusServico4", "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NFeStatusServico4"}

                            ObjWS = New wsNFe4_PE_NFeStatusServico.NFeStatusServico4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefa.pr.gov.br/nfe/NFeStatusServico4", "https://homologacao.nfe.sefa.pr.gov.br/nfe/NFeStatusServico4"}

                            ObjWS = New wsNFe4_PR_NFeStatusServico.NFeStatusServico4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico4.asmx", "https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico4.asmx"}

                            ObjWS = New wsNFe4_RS_NfeStatusServico.NfeStatusServico4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/nfestatusservico4.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfestatusservico4.asmx"}

                            ObjWS = New wsNFe4_SP_nfestatusservico.NFeStatusServico4()
                            ' SP 4.00 status passes Soap12.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "3.10")

                        Case "MA"

                            Dim ArrayUrls() As String = New String() {"https://www.sefazvirtual.fazenda.gov.br/NFeStatusServico4/NFeStatusServico4.asmx", "https://hom.sefazvirtual.fazenda.gov.br/NFeStatusServico4/NFeStatusServico4.asmx"}

                            ' SVAN 4.00 client, reached only by MA in this group.
                            ObjWS = New wsNFe4_SVAN_NFeStatusServico.NFeStatusServico4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico4.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico4.asmx"}

                            ObjWS = New wsNFe4_SVRS_NfeStatusServico.NfeStatusServico4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NF-e 4.00 authorization, with the same state split as 4.00 status.
                Case SERVICO_WS_ENUM.NFe4_NFeAutorizacao

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/NfeAutorizacao4", "https://homnfe.sefaz.am.gov.br/services2/services/NfeAutorizacao4"}

                            ObjWS = New wsNFe4_AM_NfeAutorizacao.NfeAutorizacao4Soap()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/NFeAutorizacao4/NFeAutorizacao4.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/NFeAutorizacao4/NFeAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_BA_NFeAutorizacao.NFeAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/NFeAutorizacao4", "https://homolog.sefaz.go.gov.br/nfe/services/NFeAutorizacao4"}

                            ObjWS = New wsNFe4_GO_NFeAutorizacao.NFeAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/NFeAutorizacao4", "https://hnfe.fazenda.mg.gov.br/nfe2/services/NFeAutorizacao4"}

                            ObjWS = New wsNFe4_MG_NFeAutorizacao_Alternativo.NFeAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ms.gov.br/ws/NFeAutorizacao4", "https://hom.nfe.sefaz.ms.gov.br/ws/NFeAutorizacao4"}

                            ObjWS = New wsNFe4_MS_NFeAutorizacao4.NFeAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeAutorizacao4", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeAutorizacao4"}

                            ObjWS = New wsNFe4_MT_NfeAutorizacao.NfeAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/NFeAutorizacao4", "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NFeAutorizacao4"}

                            ObjWS = New wsNFe4_PE_NFeAutorizacao.NFeAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefa.pr.gov.br/nfe/NFeAutorizacao4", "https://homologacao.nfe.sefa.pr.gov.br/nfe/NFeAutorizacao4"}

                            ObjWS = New wsNFe4_PR_NFeAutorizacao.NFeAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx", "https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_RS_NFeAutorizacao.NfeAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/nfeautorizacao4.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeautorizacao4.asmx"}

                            ObjWS = New wsNFe4_SP_NFeAutorizacao.NFeAutorizacao4()
                            ' SP 4.00 authorization passes Soap12.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "3.10")

                        Case "MA"

                            Dim ArrayUrls() As String = New String() {"https://www.sefazvirtual.fazenda.gov.br/NFeAutorizacao4/NFeAutorizacao4.asmx", "https://hom.sefazvirtual.fazenda.gov.br/NFeAutorizacao4/NFeAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_SVAN_NFeAutorizacao.NFeAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_SVRS_NFeAutorizacao.NfeAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")
                    End Select

                ' The 4.00 contingency list is shorter than the 3.10 one. CE, PA and PI are not
                ' listed, so in 4.00 they go to the SVC client, while in 3.10 they go to SVRS.
                Case SERVICO_WS_ENUM.NFe4Contingencia_NFeAutorizacao

                    Select Case NFeConfig.UF

                        Case "AM", "BA", "GO", "MA", "MS", "MT", "PE", "PR"         'Estados que são atendidos pelo SVRS para nota de contingencia 

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_SVRS_NFeAutorizacao.NfeAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://www.svc.fazenda.gov.br/NFeAutorizacao4/NFeAutorizacao4.asmx", "https://hom.svc.fazenda.gov.br/NFeAutorizacao4/NFeAutorizacao4.asmx"}

                            ' SVC 4.00 authorization client for every state outside the list
                            ' above, including any unknown UF.
                            ObjWS = New wsNFe4_SVCAN_NFeAutorizacao.NFeAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NF-e 4.00 authorization result lookup, with the same state split as 4.00
                ' authorization.
                Case SERVICO_WS_ENUM.NFe4_NFeRetAutorizacao

                    Select Case NFeConfig.UF

                        Case "AM"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/NfeRetAutorizacao4", "https://homnfe.sefaz.am.gov.br/services2/services/NfeRetAutorizacao4"}

                            ObjWS = New wsNFe4_AM_NfeRetAutorizacao.NfeRetAutorizacao4Soap()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/NFeRetAutorizacao4/NFeRetAutorizacao4.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/NFeRetAutorizacao4/NFeRetAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_BA_NFeRetAutorizacao.NFeRetAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/NFeRetAutorizacao4", "https://homolog.sefaz.go.gov.br/nfe/services/NFeRetAutorizacao4"}

                            ObjWS = New wsNFe4_GO_NFeRetAutorizacao.NFeRetAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/NFeRetAutorizacao4", "https://hnfe.fazenda.mg.gov.br/nfe2/services/NFeRetAutorizacao4"}

                            ObjWS = New wsNFe4_MG_NFeRetAutorizacao_Alternativo.NFeRetAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ms.gov.br/ws/NFeRetAutorizacao4", "https://hom.nfe.sefaz.ms.gov.br/ws/NFeRetAutorizacao4"}

                            ObjWS = New wsNFe4_MS_NFeRetAutorizacao4.NFeRetAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeRetAutorizacao4", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeRetAutorizacao4"}

                            ObjWS = New wsNFe4_MT_NfeRetAutorizacao.NfeRetAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/NFeRetAutorizacao4", "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NFeRetAutorizacao4"}

                            ObjWS = New wsNFe4_PE_NFeRetAutorizacao.NFeRetAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefa.pr.gov.br/nfe/NFeRetAutorizacao4", "https://homologacao.nfe.sefa.pr.gov.br/nfe/NFeRetAutorizacao4"}

                            ObjWS = New wsNFe4_PR_NFeRetAutorizacao.NFeRetAutorizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx", "https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_RS_NFeRetAutorizacao.NfeRetAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/nferetautorizacao4.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nferetautorizacao4.asmx"}

                            ObjWS = New wsNFe4_SP_NFeRetAutorizacao.NFeRetAutorizacao4()
                            ' SP 4.00 result lookup passes Soap12.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "3.10")

                        Case "MA"

                            Dim ArrayUrls() As String = New String() {"https://www.sefazvirtual.fazenda.gov.br/NFeRetAutorizacao4/NFeRetAutorizacao4.asmx", "https://hom.sefazvirtual.fazenda.gov.br/NFeRetAutorizacao4/NFeRetAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_SVAN_NFeRetAutorizacao.NFeRetAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_SVRS_NFeRetAutorizacao.NfeRetAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' This list matches the 4.00 contingency authorization list, so a batch is queried
                ' at the server that received it.
                Case SERVICO_WS_ENUM.NFe4Contingencia_NFeRetAutorizacao

                    Select Case NFeConfig.UF

                        Case "AM", "BA", "GO", "MA", "MS", "MT", "PE", "PR"         'Estados que são atendidos pelo SVRS para nota de contingencia 

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_SVRS_NFeRetAutorizacao.NfeRetAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://www.svc.fazenda.gov.br/NFeRetAutorizacao4/NFeRetAutorizacao4.asmx", "https://hom.svc.fazenda.gov.br/NFeRetAutorizacao4/NFeRetAutorizacao4.asmx"}

                            ObjWS = New wsNFe4_SVCAN_NFeRetAutorizacao.NFeRetAutorizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NF-e 4.00 protocol lookup. AM uses a Soap-suffixed class, while MT and RS use
                ' NfeConsulta4 classes.
                Case SERVICO_WS_ENUM.NFe4_NfeConsultaProtocolo

                    Select Case NFeConfig.UF

                        Case "AM"
                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/NfeConsulta4", "https://homnfe.sefaz.am.gov.br/services2/services/NfeConsulta4"}

                            ObjWS = New wsNFe4_AM_NfeConsulta.NfeConsulta4Soap()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/NFeConsultaProtocolo4/NFeConsultaProtocolo4.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/NFeConsultaProtocolo4/NFeConsultaProtocolo4.asmx"}

                            ObjWS = New wsNFe4_BA_NFeConsultaProtocolo.NFeConsultaProtocolo4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/NFeConsultaProtocolo4", "https://homolog.sefaz.go.gov.br/nfe/services/NFeConsultaProtocolo4"}

                            ObjWS = New wsNFe4_GO_NFeConsultaProtocolo.NFeConsultaProtocolo4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/NFeConsultaProtocolo4", "https://hnfe.fazenda.mg.gov.br/nfe2/services/NFeConsultaProtocolo4"}

                            ObjWS = New wsNFe4_MG_NFeConsultaProtocolo_Alternativo.NFeConsultaProtocolo4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ms.gov.br/ws/NFeConsultaProtocolo4", "https://hom.nfe.sefaz.ms.gov.br/ws/NFeConsultaProtocolo4"}

                            ObjWS = New wsNFe4_MS_NFeConsultaProtocolo4.NFeConsultaProtocolo4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeConsulta4", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeConsulta4"}

                            ObjWS = New wsNFe4_MT_NfeConsulta.NfeConsulta4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PE"
                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/NFeConsultaProtocolo4", "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NFeConsultaProtocolo4"}

                            ObjWS = New wsNFe4_PE_NFeConsultaProtocolo.NFeConsultaProtocolo4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefa.pr.gov.br/nfe/NFeConsultaProtocolo4", "https://homologacao.nfe.sefa.pr.gov.br/nfe/NFeConsultaProtocolo4"}

                            ObjWS = New wsNFe4_PR_NFeConsultaProtocolo.NFeConsultaProtocolo4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx", "https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx"}

                            ObjWS = New wsNFe4_RS_NfeConsulta.NfeConsulta4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/nfeconsultaprotocolo4.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeconsultaprotocolo4.asmx"}

                            ObjWS = New wsNFe4_SP_NFeConsultaProtocolo.NFeConsultaProtocolo4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "3.10")

                        Case "MA"

                            Dim ArrayUrls() As String = New String() {"https://www.sefazvirtual.fazenda.gov.br/NFeConsultaProtocolo4/NFeConsultaProtocolo4.asmx", "https://hom.sefazvirtual.fazenda.gov.br/NFeConsultaProtocolo4/NFeConsultaProtocolo4.asmx"}

                            ObjWS = New wsNFe4_SVAN_NFeConsultaProtocolo.NFeConsultaProtocolo4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx"}

                            ' The SVRS fallback's class is NfeConsulta4, inside a namespace named
                            ' NfeConsultaProtocolo.
                            ObjWS = New wsNFe4_SVRS_NfeConsultaProtocolo.NfeConsulta4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NF-e 4.00 event submission. Unlike the NFC-e and NF-e 3.10 event groups there is
                ' no versao local, and every branch passes "3.10".
                Case SERVICO_WS_ENUM.NFe4_RecepcaoEvento

                    Select Case NFeConfig.UF

                        Case "AM"
                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/RecepcaoEvento4", "https://homnfe.sefaz.am.gov.br/services2/services/RecepcaoEvento4"}

                            ObjWS = New wsNFe4_AM_RecepcaoEvento.RecepcaoEvento4Soap()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/NFeRecepcaoEvento4/NFeRecepcaoEvento4.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/NFeRecepcaoEvento4/NFeRecepcaoEvento4.asmx"}

                            ObjWS = New wsNFe4_BA_NFeRecepcaoEvento.NFeRecepcaoEvento4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/NFeRecepcaoEvento4", "https://homolog.sefaz.go.gov.br/nfe/services/NFeRecepcaoEvento4"}

                            ObjWS = New wsNFe4_GO_NFeRecepcaoEvento.NFeRecepcaoEvento4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/NFeRecepcaoEvento4", "https://hnfe.fazenda.mg.gov.br/nfe2/services/NFeRecepcaoEvento4"}

                            ObjWS = New wsNFe4_MG_NFeRecepcaoEvento_Alternativo.NFeRecepcaoEvento4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ms.gov.br/ws/NFeRecepcaoEvento4", "https://hom.nfe.sefaz.ms.gov.br/ws/NFeRecepcaoEvento4"}

                            ObjWS = New wsNFe4_MS_NFeRecepcaoEvento4.NFeRecepcaoEvento4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/RecepcaoEvento4", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/RecepcaoEvento4"}

                            ObjWS = New wsNFe4_MT_RecepcaoEvento.RecepcaoEvento4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/NFeRecepcaoEvento4", "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NFeRecepcaoEvento4"}

                            ObjWS = New wsNFe4_PE_NFeRecepcaoEvento.NFeRecepcaoEvento4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefa.pr.gov.br/nfe/NFeRecepcaoEvento4", "https://homologacao.nfe.sefa.pr.gov.br/nfe/NFeRecepcaoEvento4"}

                            ObjWS = New wsNFe4_PR_NFeRecepcaoEvento.NFeRecepcaoEvento4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")


                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx", "https://nfe-homologacao.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx"}

                            ObjWS = New wsNFe4_RS_recepcaoevento.RecepcaoEvento4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/nferecepcaoevento4.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nferecepcaoevento4.asmx"}

                            ObjWS = New wsNFe4_SP_RecepcaoEvento.NFeRecepcaoEvento4()
                            ' SP 4.00 event submission passes Soap12.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "3.10")


                        Case "MA"

                            Dim ArrayUrls() As String = New String() {"https://www.sefazvirtual.fazenda.gov.br/NFeRecepcaoEvento4/NFeRecepcaoEvento4.asmx", "https://hom.sefazvirtual.fazenda.gov.br/NFeRecepcaoEvento4/NFeRecepcaoEvento4.asmx"}

                            ObjWS = New wsNFe4_SVAN_NFeRecepcaoEvento.NFeRecepcaoEvento4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx"}

                            ObjWS = New wsNFe4_SVRS_RecepcaoEvento.RecepcaoEvento4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                    End Select

                ' NF-e 4.00 Inutilizacao, with the same state split as the other NF-e 4.00 groups.
                Case SERVICO_WS_ENUM.NFe4_NfeInutilizacao

                    Select Case NFeConfig.UF

                        Case "AM"
                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.am.gov.br/services2/services/NfeInutilizacao4", "https://homnfe.sefaz.am.gov.br/services2/services/NfeInutilizacao4"}

                            ObjWS = New wsNFe4_AM_NfeInutilizacao.NfeInutilizacao4Soap()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/NFeInutilizacao4/NFeInutilizacao4.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/NFeInutilizacao4/NFeInutilizacao4.asmx"}

                            ObjWS = New wsNFe4_BA_NFeInutilizacao.NFeInutilizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/NFeInutilizacao4", "https://homolog.sefaz.go.gov.br/nfe/services/NFeInutilizacao4"}

                            ObjWS = New wsNFe4_GO_NFeInutilizacao.NFeInutilizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MG"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.mg.gov.br/nfe2/services/NFeInutilizacao4", "https://hnfe.fazenda.mg.gov.br/nfe2/services/NFeInutilizacao4"}

                            ObjWS = New wsNFe4_MG_NFeInutilizacao_Alternativo.NFeInutilizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MS"
                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ms.gov.br/ws/NFeInutilizacao4", "https://hom.nfe.sefaz.ms.gov.br/ws/NFeInutilizacao4"}

                            ObjWS = New wsNFe4_MS_NFeInutilizacao4.NFeInutilizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeInutilizacao4", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeInutilizacao4"}

                            ObjWS = New wsNFe4_MT_NfeInutilizacao.NfeInutilizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PE"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.pe.gov.br/nfe-service/services/NFeInutilizacao4", "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NFeInutilizacao4"}

                            ObjWS = New wsNFe4_PE_NFeInutilizacao.NFeInutilizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefa.pr.gov.br/nfe/NFeInutilizacao4", "https://homologacao.nfe.sefa.pr.gov.br/nfe/NFeInutilizacao4"}

                            ObjWS = New wsNFe4_PR_NFeInutilizacao.NFeInutilizacao4()

                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx", "https://nfe-homologacao.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx"}

                            ObjWS = New wsNFe4_RS_nfeinutilizacao.NfeInutilizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/nfeinutilizacao4.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeinutilizacao4.asmx"}

                            ObjWS = New wsNFe4_SP_NFeInutilizacao.NFeInutilizacao4()
                            ' SP 4.00 Inutilizacao passes Soap12.
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "3.10")

                        Case "MA"

                            Dim ArrayUrls() As String = New String() {"https://www.sefazvirtual.fazenda.gov.br/NFeInutilizacao4/NFeInutilizacao4.asmx", "https://hom.sefazvirtual.fazenda.gov.br/NFeInutilizacao4/NFeInutilizacao4.asmx"}

                            ObjWS = New wsNFe4_SVAN_NFeInutilizacao.NFeInutilizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://nfe.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx", "https://nfe-homologacao.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx"}

                            ObjWS = New wsNFe4_SVRS_NfeInutilizacao.NfeInutilizacao4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "3.10")


                    End Select

                ' Cadastro 4.00. BA, GO, MS, MT, PR, RS and SP have their own endpoints with
                ' version "2.00". AM, CE, MG and PE throw a layout-not-implemented exception and
                ' MA throws "UF Não implementada". PA, like every other unlisted UF, reaches the
                ' SVRS fallback.
                Case SERVICO_WS_ENUM.NFe4_NfeConsultaCadastro 'Modelo 55 e 57

                    Select Case NFeConfig.UF

                        Case "AM"

                            ' AM has no 4.00 cadastro client; the Throw comes before any
                            ' assignment to ObjWS.
                            Throw New Exception("Serviço para o Layout NFe 4.00 não implementada para esta UF")

                        Case "BA"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ba.gov.br/webservices/CadConsultaCadastro4/CadConsultaCadastro4.asmx", "https://hnfe.sefaz.ba.gov.br/webservices/CadConsultaCadastro4/CadConsultaCadastro4.asmx"}
                            ObjWS = New wsNFe4_BA_CadConsultaCadastro.CadConsultaCadastro4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "CE"

                            Throw New Exception("Serviço para o Layout NFe 4.00 não implementada para esta UF")

                        Case "GO"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.go.gov.br/nfe/services/CadConsultaCadastro4", "https://homolog.sefaz.go.gov.br/nfe/services/CadConsultaCadastro4"}

                            ObjWS = New wsNFe4_GO_CadConsultaCadastro.CadConsultaCadastro4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "MG"

                            Throw New Exception("Serviço para o Layout NFe 4.00 não implementada para esta UF")

                        Case "MS"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.ms.gov.br/ws/CadConsultaCadastro4", "https://hom.nfe.sefaz.ms.gov.br/ws/CadConsultaCadastro4"}

                            ObjWS = New wsNFe4_MS_CadConsultaCadastro4.CadConsultaCadastro4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "MT"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefaz.mt.gov.br/nfews/v2/services/CadConsultaCadastro4", "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/CadConsultaCadastro4"}

                            ObjWS = New wsNFe4_MT_CadConsultaCadastro.CadConsultaCadastro4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")
                        Case "PE"

                            Throw New Exception("Serviço para o Layout NFe 4.00 não implementada para esta UF")

                        Case "PR"

                            Dim ArrayUrls() As String = New String() {"https://nfe.sefa.pr.gov.br/nfe/CadConsultaCadastro4", "https://homologacao.nfe.sefa.pr.gov.br/nfe/CadConsultaCadastro4"}

                            ObjWS = New wsNFe4_PR_CadConsultaCadastro.CadConsultaCadastro4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")


                        Case "RS"

                            Dim ArrayUrls() As String = New String() {"https://cad.sefazrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro4.asmx", "https://cad.sefazrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro4.asmx"}

                            ObjWS = New wsNFe4_RS_cadconsultacadastro.CadConsultaCadastro4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")

                        Case "SP"

                            Dim ArrayUrls() As String = New String() {"https://nfe.fazenda.sp.gov.br/ws/cadconsultacadastro4.asmx", "https://homologacao.nfe.fazenda.sp.gov.br/ws/cadconsultacadastro4.asmx"}

                            ObjWS = New wsNFe4_SP_cadconsultacadastro.CadConsultaCadastro4()
                            ' SP 4.00 cadastro passes Soap12 with version "2.00".
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Soap12, "2.00")

                        Case "MA"
                            ' MA is rejected for 4.00 cadastro, while PA, which has no Case here,
                            ' gets the SVRS client.
                            Throw New Exception("UF Não implementada")

                        Case Else

                            Dim ArrayUrls() As String = New String() {"https://cad.svrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro4.asmx", "https://cad.svrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro4.asmx"}

                            ' SVRS 4.00 cadastro fallback; it uses the same host in both address
                            ' entries.
                            ObjWS = New wsNFe4_SVRS_cadconsultacadastro.CadConsultaCadastro4()
                            setCabecalhoWS(ObjWS, ObjWS_Cabecalho, ArrayUrls, System.Web.Services.Protocols.SoapProtocolVersion.Default, "2.00")


                    End Select

#End Region

            End Select

            'Colocar os tempos de conexão com o webservice
            ObjWS.Timeout = (If(ObjConfig.WSReceiveTimeout <= 0, 40, ObjConfig.WSReceiveTimeout) * 1000)

            'Setar o protocolo de segurança configurado
            If ObjConfig.WSSecurityProtocolType <> WSSecurityProtocolType.DefaultApp Then ServicePointManager.SecurityProtocol = ObjConfig.WSSecurityProtocolType

            'Setar proxy
            If ObjConfig.WSProxyEnable Then
                ' Runs only when WSProxyEnable is set; the timeout and TLS steps before it run
                ' regardless. The address is built with a fixed http scheme and the host and port
                ' joined by a colon. WSProxyAddress therefore has to be a bare host name and
                ' WSProxyPort has to render as a number. Otherwise the WebProxy constructor cannot
                ' parse the URI, and its exception leaves through the Catch.
                Dim Proxy As New WebProxy("http://" & ObjConfig.WSProxyAddress & ":" & ObjConfig.WSProxyPort)
                ' Copies the configuration choice on whether local addresses skip the proxy.
                Proxy.BypassProxyOnLocal = ObjConfig.WSProxyBypassOnLocal
                ' Set before the explicit credentials below, so when a user name is configured the
                ' later assignment is the one the proxy keeps.
                Proxy.UseDefaultCredentials = ObjConfig.WSProxyUseDefaultWeb
                ' Explicit credentials are attached only when a user name is configured; otherwise
                ' the proxy relies on the default-credentials flag set above.
                If ObjConfig.WSProxyUser <> "" Then
                    Proxy.Credentials = New NetworkCredential(ObjConfig.WSProxyUser, ObjConfig.WSProxyPassword)
                End If
                ' Late-bound assignment. ObjWS is typed Object, so Proxy is resolved at run time
                ' on whatever client class the switch created. That class must expose a settable
                ' Proxy property, or this line throws.
                ObjWS.Proxy = Proxy
            End If

        Catch ex As Exception
            ' A bare Throw rethrows the same exception object with its original stack trace. The
            ' Catch adds nothing, so callers see exactly the exception raised in a branch, in
            ' setCabecalhoWS or in the transport setup.
            Throw
        End Try

    End Sub

#End Region
End Class
End Namespace
