' Wraps the tax authority's invoice web services (service status, batch authorization, receipt
' query, key query, event registration, number-range voiding and taxpayer registration lookup) in
' NFC-e and NF-e variants for layouts 3.10 and 4.00. Each method asks
' WebServiceController.setWSObjects for a late-bound proxy chosen from ObjConfig and a service
' enum. It then builds or takes a request XmlNode, calls the proxy, deserializes the answer with
' XmlController.CreateObject, and returns cStat, xMotivo and the response node. Most methods also
' save the request and response through CreateFileTemp. ObjConfig is the only instance state;
' status and registration calls overwrite its UF while they run and restore it in Finally.
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports System.Xml.Linq

Namespace Controllers
''' <summary>
''' Apart from ObjConfig, nothing is kept between calls. Every method creates its own
''' WebServiceController and proxy, so a proxy never carries over from one request to the next.
''' </summary>
Public Class NFeController

    ''' <summary>
    ''' This holds the config used by every method. The single-state methods read UF from it to pick
    ''' endpoints, and the status and registration calls change UF temporarily.
    ''' </summary>
    Private ObjConfig As Models.NFeConfigModel

    ''' <summary>
    ''' Queries the NFC-e layout 4.00 status service. For example, with ObjConfig.UF = "SP", calling
    ''' with "RS" points both the endpoint and cUF at RS, and ObjConfig.UF reads "SP" again after
    ''' the call returns or throws.
    ''' </summary>
    Public Function NFCe4_StatusServico(Optional ByVal UF As String = "") As Models.NFeRetornoModel
        ' The requested UF overrides ObjConfig.UF only for this call, so the status service can be
        ' asked about another state without a second config. The value saved here is written back
        ' in Finally, on both return and exception.
        Dim UF_before As String = ObjConfig.UF
        Try
            ' ObjInput is filled field by field below and serialized. ObjOutput is handed to
            ' CreateObject as the target instance and replaced by what CreateObject returns.
            Dim ObjInput As New Models.XSD4.TConsStatServ
            Dim ObjOutput As New Models.XSD4.TRetConsStatServ
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            ' The layout version here must match the XSD4 types used below; the 3.10 methods use
            ' the XSD namespace.
            Dim versaoDados As String = "4.00"

            ' Retorno gets its fields only after a response has been parsed. Any exception leaves
            ' the method before Retorno is returned, so this method hands back either a filled
            ' model or nothing.
            Dim Retorno As New Models.NFeRetornoModel

            ' A new controller per call means endpoint selection always reflects the current
            ' ObjConfig, including the UF set a few lines below.
            Dim WSController As New WebServiceController

            ' An empty UF means "use the configured state", so calling with no argument leaves
            ' ObjConfig.UF unchanged in effect.
            If UF = "" Then
                UF = ObjConfig.UF
            End If
            ' ObjConfig.UF has to hold the target state before setWSObjects runs, because
            ' setWSObjects only receives ObjConfig and the service enum.
            ObjConfig.UF = UF

            ' ObjWS starts as Nothing and is filled by setWSObjects. Every later call on it is
            ' late-bound because it is declared Object. A method name that does not exist on the
            ' proxy fails only at run time, with a MissingMemberException.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe4_NfeStatusServico)

            'MONTA OBJETO XML
            ObjInput.versao = versaoDados
            ' tpAmb is held as a value in the config and converted here into the TAmb enum of the
            ' XSD4 model. The same conversion is repeated in every request-building method.
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD4.TAmb), ObjConfig.tpAmb)
            ' The status request has a single fixed service value; only tpAmb and cUF vary between
            ' calls.
            ObjInput.xServ = Models.XSD4.TConsStatServXServ.STATUS
            ' The two-letter UF is turned into its numeric state code by getcUF, then into the
            ' TCodUfIBGE enum. The UF used is the requested one, so cUF matches the endpoint
            ' chosen above.
            ObjInput.cUF = XmlController.getEnum(GetType(Models.XSD4.TCodUfIBGE), XmlController.getcUF(UF))

            ' The same serialized node is saved and sent, so the StatusServicoReq file is exactly
            ' what went to the service.
            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            ' The request is written to the temp folder before the web call, so it is kept even
            ' when the call throws.
            CreateFileTemp(XmlInput.OuterXml, "StatusServicoReq")

            ' The call is resolved by name at run time on the object setWSObjects put in ObjWS. If
            ' ObjWS is still Nothing, Visual Basic late binding raises a NullReferenceException
            ' here.
            XmlOutput = ObjWS.nfeStatusServicoNF(XmlInput)

            ' The raw response is written before deserialization, so a response that CreateObject
            ' cannot parse is still on disk.
            CreateFileTemp(XmlOutput.OuterXml, "StatusServicoResp")
            ' CreateObject gets the raw response text and an empty TRetConsStatServ that fixes the
            ' target type. Its result replaces ObjOutput.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            ' Only the root cStat and xMotivo are copied into fields. Any other data in the answer
            ' is reachable only through respXML.
            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            ' This only drops local references. Retorno.respXML still holds the response node.
            XmlInput = Nothing
            XmlOutput = Nothing

            ' The Return inside Try still runs Finally first, so the caller receives the result
            ' only after ObjConfig.UF has been restored.
            Return Retorno
        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace. The Catch adds
            ' nothing, and the caller sees the proxy or parser exception itself.
            Throw
        Finally
            ' Put the configured UF back even if the request failed. Without this, an earlier
            ' status call for another state would send later calls on this instance to that
            ' state's endpoints.
            ObjConfig.UF = UF_before
        End Try

    End Function

    ''' <summary>
    ''' Sends a batch that the caller has already built, exactly as given; this method does not
    ''' build or alter it. The answer is always returned in the retEnviNFe shape, whatever root
    ''' element the service sent.
    ''' </summary>
    Public Function NFCe4_Enviar(TEnviNFe As XmlNode) As Models.NFeRetornoModel
        ' Any failure, from proxy selection to parsing, surfaces to the caller through the rethrow
        ' below. No Nothing answer is turned into a "0" status in this method.
        Try
            Dim TRetEnvio As New Models.XSD4.TRetEnviNFe
            Dim XML As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The endpoint comes from ObjConfig.UF as configured. Sending has no per-call state
            ' override, unlike the status methods.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe4_NFeAutorizacao)

            ' The request is saved before the call, so a batch that made the service throw can
            ' still be inspected afterwards.
            CreateFileTemp(TEnviNFe.OuterXml, "EnviarReq")
            ' The caller's node reaches the proxy unchanged. nfeAutorizacaoLote is looked up by
            ' name at run time on the proxy returned by setWSObjects.
            XML = ObjWS.nfeAutorizacaoLote(TEnviNFe)

            ' The response is saved before any branch reads its root name, so the file always
            ' holds the service's original answer.
            CreateFileTemp(XML.OuterXml, "EnviarResp")

            ' With synchronous processing the service can answer with the processing result
            ' (retConsReciNFe) instead of a receipt. It is copied field by field into a
            ' TRetEnviNFe so callers get the same type either way.
            If XML.Name = "retConsReciNFe" Then
                ' The processing-result answer is first read into its own type so that its fields
                ' can be copied one by one into the batch-answer type.
                Dim ObjRet As Models.XSD4.TRetConsReciNFe = XmlController.CreateObject(XML.OuterXml, New Models.XSD4.TRetConsReciNFe)

                ' A new instance replaces the one declared at the top, so no value from an earlier
                ' state of TRetEnvio can leak into the copied result.
                TRetEnvio = New Models.XSD4.TRetEnviNFe

                TRetEnvio.versao = ObjRet.versao
                TRetEnvio.tpAmb = ObjRet.tpAmb
                TRetEnvio.verAplic = ObjRet.verAplic
                TRetEnvio.cStat = ObjRet.cStat
                TRetEnvio.xMotivo = ObjRet.xMotivo
                TRetEnvio.cUF = ObjRet.cUF
                TRetEnvio.dhRecbto = ObjRet.dhRecbto
                ' Only the first protNFe goes into Item. Any further protocols in the same answer
                ' are not in the returned object or in respXML.
                TRetEnvio.Item = ObjRet.protNFe?.FirstOrDefault()

                ' respXML is replaced by the re-serialized TRetEnviNFe, so it no longer matches
                ' the saved EnviarResp file for this branch.
                XML = XmlController.CreateXmlDoc(TRetEnvio, True, False)

            ElseIf XML.Name = "retEnviNFe" Then
                ' A fresh object ensures the scan below starts from defaults. In this branch
                ' respXML keeps the original response node, unlike the retConsReciNFe branch.
                TRetEnvio = New Models.XSD4.TRetEnviNFe
                Dim xdoc As New XDocument
                'pages 98-99 do manual
                xdoc = xdoc.Parse(XML.OuterXml)

                ' Walks every element in document order and matches by name only. A nested cStat
                ' or xMotivo, for example inside a protocol that appears after the batch-level
                ' one, overwrites the earlier value, so the last match wins. Fields other than
                ' these three stay at their defaults.
                For Each elem As XmlElement In XML.SelectNodes("//*")
                    If elem.Name = "tpAmb" Then
                        ' CInt turns the element text into an integer that is stored in tpAmb.
                        ' Text that is not numeric raises InvalidCastException, which reaches the
                        ' caller through the Catch.
                        TRetEnvio.tpAmb = CInt(elem.InnerText)
                    ElseIf elem.Name = "cStat" Then
                        ' cStat is kept as the element's raw text with no conversion. Leading or
                        ' trailing whitespace inside the element stays in the returned value.
                        TRetEnvio.cStat = elem.InnerText
                    ElseIf elem.Name = "xMotivo" Then
                        TRetEnvio.xMotivo = elem.InnerText
                    End If
                Next

            Else
                ' Any other root element is parsed directly as a TRetEnviNFe.
                TRetEnvio = XmlController.CreateObject(XML.OuterXml, New Models.XSD4.TRetEnviNFe)
            End If

            ' Whichever branch ran, only cStat and xMotivo reach the caller as fields. The
            ' authorization protocol, when present, has to be read from respXML.
            Retorno.cStat = TRetEnvio.cStat
            Retorno.xMotivo = TRetEnvio.xMotivo
            ' respXML is either the service's node or the re-serialized TRetEnviNFe, depending on
            ' the root name seen above.
            Retorno.respXML = XML

            XML = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    <Obsolete>
    Private Function NFCe4_EnviarZIP(TEnviNFe As XmlNode) As Models.NFeRetornoModel
        Try
            Dim TRetEnvio As New Models.XSD4.TRetEnviNFe
            Dim XML As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe4_NFeAutorizacao)

            If XML.Name = "retConsReciNFe" Then
                Dim ObjRet As Models.XSD4.TRetConsReciNFe = XmlController.CreateObject(XML.OuterXml, New Models.XSD4.TRetConsReciNFe)

                TRetEnvio = New Models.XSD4.TRetEnviNFe

                TRetEnvio.versao = ObjRet.versao
                TRetEnvio.tpAmb = ObjRet.tpAmb
                TRetEnvio.verAplic = ObjRet.verAplic
                TRetEnvio.cStat = ObjRet.cStat
                TRetEnvio.xMotivo = ObjRet.xMotivo
                TRetEnvio.cUF = ObjRet.cUF
                TRetEnvio.dhRecbto = ObjRet.dhRecbto
                TRetEnvio.Item = ObjRet.protNFe(0)

                XML = XmlController.CreateXmlDoc(TRetEnvio, True, False)
            Else
                TRetEnvio = XmlController.CreateObject(XML.OuterXml, New Models.XSD4.TRetEnviNFe)
            End If

            Retorno.cStat = TRetEnvio.cStat
            Retorno.xMotivo = TRetEnvio.xMotivo
            Retorno.respXML = XML

            XML = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Queries the NFC-e layout 4.00 processing result for a receipt number. nRec goes into the
    ''' request as given, with no format or empty check in this method.
    ''' </summary>
    Public Function NFCe4_ConsultarRecibo(nRec As String) As Models.NFeRetornoModel

        Try
            Dim ObjInput As New Models.XSD4.TConsReciNFe
            Dim ObjOutput As New Models.XSD4.TRetConsReciNFe
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim versaoDados As String = "4.00"
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The receipt query has its own service enum. The endpoint follows ObjConfig.UF as
            ' configured, with no per-call override.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe4_NFeRetAutorizacao)

            'MONTA OBJETO XML
            ObjInput.versao = versaoDados
            ' Only versao, tpAmb and nRec make up this request; no state code is sent.
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD4.TAmb), ObjConfig.tpAmb)
            ObjInput.nRec = nRec

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            ' Saved under a receipt-specific name, so it does not share file names with the send
            ' or status calls.
            CreateFileTemp(XmlInput.OuterXml, "ConsultarReciboReq")

            ' Layout 4.00 NFC-e uses the Lote method name for every state; no state branch applies
            ' here.
            XmlOutput = ObjWS.nfeRetAutorizacaoLote(XmlInput)

            CreateFileTemp(XmlOutput.OuterXml, "ConsultarReciboResp")
            ' The answer is read into TRetConsReciNFe. Its per-invoice protNFe entries are not
            ' copied into Retorno and stay available only in respXML.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            ' These are the batch-level status fields of the answer, not those of any single
            ' invoice in it.
            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            XmlInput = Nothing
            XmlOutput = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Queries one NFC-e by its access key in layout 4.00. The richer return type also carries
    ''' protocol number, receipt time, key and digest when the answer has them.
    ''' </summary>
    Public Function NFCe4_ConsultarChave(chNFe As String) As Models.NFeRetornoModelNota
        Try
            Dim ObjInput As New Models.XSD4.TConsSitNFe
            Dim ObjOutput As New Models.XSD4.TRetConsSitNFe
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModelNota

            Dim WSController As New WebServiceController

            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe4_NfeConsultaProtocolo)

            'MONTA OBJETO XML
            ObjInput.versao = Models.XSD4.TVerConsSitNFe.Item400
            ' tpAmb comes from the config as in every request; chNFe below is the only
            ' caller-supplied value.
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD4.TAmb), ObjConfig.tpAmb)
            ' CONSULTAR is the only service value this request sends.
            ObjInput.xServ = Models.XSD4.TConsSitNFeXServ.CONSULTAR
            ' The key is copied unchanged; its length and check digit are not checked here.
            ObjInput.chNFe = chNFe

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "ConsultarChaveReq")

            ' No Nothing check follows this call, unlike NFe4_ConsultarChave.
            XmlOutput = ObjWS.nfeConsultaNF(XmlInput)

            CreateFileTemp(XmlOutput.OuterXml, "ConsultarChaveResp")
            ' CreateObject fills a TRetConsSitNFe, whose nested protNFe.infProt is read by the
            ' checks below.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            ' Protocol fields are copied only when protNFe, infProt and nProt are all present. A
            ' cStat of 226 skips the copy even when a protocol is present. The values copied are
            ' protocol number, receipt time, key and digest.
            If Not ObjOutput.protNFe Is Nothing Then
                ' Worked cases: cStat "226" with a protocol present leaves all four protocol
                ' fields unset. Any other cStat, for example "100", with infProt.nProt present
                ' copies nProt, dhRecbto, chNFe and digVal.
                If Retorno.cStat <> "226" Then
                    If Not ObjOutput.protNFe.infProt Is Nothing Then
                        If Not ObjOutput.protNFe.infProt.nProt Is Nothing Then
                            ' The protocol number, time, key and digest are copied as the service
                            ' sent them, with no reformatting.
                            Retorno.nProtNFe = ObjOutput.protNFe.infProt.nProt
                            Retorno.dhReciboNFe = ObjOutput.protNFe.infProt.dhRecbto
                            Retorno.chNFe = ObjOutput.protNFe.infProt.chNFe
                            Retorno.DigestValue = ObjOutput.protNFe.infProt.digVal
                        End If

                    End If
                End If
            End If

            XmlInput = Nothing
            XmlOutput = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Sends an event envelope that the caller has already built, unchanged. The return carries
    ''' only the envelope-level status.
    ''' </summary>
    Public Function NFCe4_RegistrarEvento(TEnvEvento As XmlNode) As Models.NFeRetornoModel
        Try
            Dim ObjOutput As New Models.XSD4.TRetEnvEvento
            Dim XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The event service enum picks the endpoint by ObjConfig.UF; the same UF also drives
            ' the method-name choice below.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe4_RecepcaoEvento)

            ' The request is saved before the state-specific call, so it is kept whichever branch
            ' runs.
            CreateFileTemp(TEnvEvento.OuterXml, "RegistrarEventoReq")

            ' For PR, events go to a differently named proxy method than the other states.
            If ObjConfig.UF = "PR" Then
                'http://www.fazenda.pr.gov.br/modules/conteudo/conteudo.php?conteudo=2914
                XmlOutput = ObjWS.nfeRecepcaoEventoNF(TEnvEvento)
            Else
                ' No Nothing check follows either branch in this NFC-e version, unlike
                ' NFe4_RegistrarEvento.
                XmlOutput = ObjWS.nfeRecepcaoEvento(TEnvEvento)
            End If
            CreateFileTemp(XmlOutput.OuterXml, "RegistrarEventoResp")
            ' The answer is read as TRetEnvEvento. Per-event results inside it are not copied to
            ' Retorno.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            ' Root cStat and xMotivo describe the batch of events. Individual event outcomes must
            ' be read from respXML.
            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            XmlOutput = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Sends a void-range request built by the caller. Unlike the NF-e 4.00 version, this method
    ''' has no state branch and no Nothing check.
    ''' </summary>
    Public Function NFCe4_InutilizarFaixa(TInutNFe As XmlNode) As Models.NFeRetornoModel
        Try
            Dim ObjOutput As New Models.XSD4.TRetInutNFe
            Dim XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The void-range enum selects the endpoint from ObjConfig.UF as configured.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe4_NfeInutilizacao)

            CreateFileTemp(TInutNFe.OuterXml, "InutilizarFaixaReq")
            ' The NF method name is used for every state in this NFC-e 4.00 call.
            XmlOutput = ObjWS.nfeInutilizacaoNF(TInutNFe)
            CreateFileTemp(XmlOutput.OuterXml, "InutilizarFaixaResp")
            ' Deserialized as TRetInutNFe, whose infInut part supplies the status read below.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            ' In the void-range answer, cStat and xMotivo sit inside infInut, not at the root as
            ' in the other services.
            Retorno.cStat = ObjOutput.infInut.cStat
            ' If infInut is absent from the parsed answer, reading its fields raises a
            ' NullReferenceException, which is rethrown to the caller.
            Retorno.xMotivo = ObjOutput.infInut.xMotivo
            Retorno.respXML = XmlOutput

            XmlOutput = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Layout 3.10 NFC-e status query using the XSD models. It has the same UF override and Finally
    ''' restore as the 4.00 version, and no Nothing check.
    ''' </summary>
    Public Function NFCe_StatusServico(Optional ByVal UF As String = "") As Models.NFeRetornoModel
        ' UF is saved before Try, so Finally can restore it even when a step inside Try fails
        ' early.
        Dim UF_before As String = ObjConfig.UF
        Try
            Dim ObjInput As New Models.XSD.TConsStatServ
            Dim ObjOutput As New Models.XSD.TRetConsStatServ
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim versaoDados As String = "3.10"
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            If UF = "" Then
                UF = ObjConfig.UF
            End If
            ' setWSObjects reads the state only from ObjConfig, so it must be set before the call
            ' below.
            ObjConfig.UF = UF

            ' The 3.10 NFC-e status enum picks a different endpoint set from the 4.00 one above.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe_NfeStatusServico)

            'MONTA OBJETO XML
            ObjInput.versao = versaoDados
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD.TAmb), ObjConfig.tpAmb)
            ObjInput.xServ = Models.XSD.TConsStatServXServ.STATUS
            ' The same UF that chose the endpoint also fills cUF, keeping the two consistent.
            ObjInput.cUF = XmlController.getEnum(GetType(Models.XSD.TCodUfIBGE), XmlController.getcUF(UF))

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "StatusServicoReq")

            ' Layout 3.10 NFC-e uses the NF2 method name for every state.
            XmlOutput = ObjWS.nfeStatusServicoNF2(XmlInput)

            CreateFileTemp(XmlOutput.OuterXml, "StatusServicoResp")
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            ' XmlInput and XmlOutput are left as they are here, because they go out of scope when
            ' the method returns anyway.
            Retorno.respXML = XmlOutput

            Return Retorno
        Catch ex As Exception
            Throw
        Finally
            ObjConfig.UF = UF_before
        End Try

    End Function

    ''' <summary>
    ''' Layout 3.10 NFC-e batch send. It has two branches: a retConsReciNFe answer is converted, and
    ''' any other root is deserialized directly. There is no element scan as in the 4.00 version.
    ''' </summary>
    Public Function NFCe_Enviar(TEnviNFe As XmlNode) As Models.NFeRetornoModel
        Try
            Dim TRetEnvio As New Models.XSD.TRetEnviNFe
            Dim XML As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The endpoint follows the configured UF.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe_NFeAutorizacao)

            CreateFileTemp(TEnviNFe.OuterXml, "EnviarReq")
            XML = ObjWS.nfeAutorizacaoLote(TEnviNFe)
            CreateFileTemp(XML.OuterXml, "EnviarResp")

            ' A synchronous processing result is recognized by its root name alone.
            If XML.Name = "retConsReciNFe" Then
                Dim ObjRet As Models.XSD.TRetConsReciNFe = XmlController.CreateObject(XML.OuterXml, New Models.XSD.TRetConsReciNFe)

                TRetEnvio = New Models.XSD.TRetEnviNFe

                TRetEnvio.versao = ObjRet.versao
                TRetEnvio.tpAmb = ObjRet.tpAmb
                TRetEnvio.verAplic = ObjRet.verAplic
                TRetEnvio.cStat = ObjRet.cStat
                TRetEnvio.xMotivo = ObjRet.xMotivo
                TRetEnvio.cUF = ObjRet.cUF
                TRetEnvio.dhRecbto = ObjRet.dhRecbto
                ' With protNFe Nothing, the ?. operator yields Nothing. With an empty array,
                ' FirstOrDefault also yields Nothing, so Item is left empty in both cases.
                TRetEnvio.Item = ObjRet.protNFe?.FirstOrDefault()

                ' respXML becomes the re-serialized TRetEnviNFe, not the saved EnviarResp content.
                XML = XmlController.CreateXmlDoc(TRetEnvio, True, False)
            Else
                ' A root that does not match the TRetEnviNFe model makes CreateObject fail, and
                ' the exception is rethrown.
                TRetEnvio = XmlController.CreateObject(XML.OuterXml, New Models.XSD.TRetEnviNFe)
            End If

            Retorno.cStat = TRetEnvio.cStat
            Retorno.xMotivo = TRetEnvio.xMotivo
            Retorno.respXML = XML

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Layout 3.10 NFC-e receipt query. nRec is passed through unchanged, and the Lote method is
    ''' called for every state.
    ''' </summary>
    Public Function NFCe_ConsultarRecibo(nRec As String) As Models.NFeRetornoModel
        Try
            Dim ObjInput As New Models.XSD.TConsReciNFe
            Dim ObjOutput As New Models.XSD.TRetConsReciNFe
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim versaoDados As String = "3.10"
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The 3.10 receipt-query enum selects the endpoint by ObjConfig.UF.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe_NFeRetAutorizacao)

            'MONTA OBJETO XML
            ObjInput.versao = versaoDados
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD.TAmb), ObjConfig.tpAmb)
            ObjInput.nRec = nRec

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "ConsultarReciboReq")

            ' No Nothing check follows; OuterXml is read right after.
            XmlOutput = ObjWS.nfeRetAutorizacaoLote(XmlInput)

            CreateFileTemp(XmlOutput.OuterXml, "ConsultarReciboResp")
            ' Batch-level results come from TRetConsReciNFe; per-invoice protocols stay in
            ' respXML.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Layout 3.10 NFC-e key query. Protocol fields are filled from protNFe only, never from the
    ''' event list.
    ''' </summary>
    Public Function NFCe_ConsultarChave(chNFe As String) As Models.NFeRetornoModelNota
        Try
            Dim ObjInput As New Models.XSD.TConsSitNFe
            Dim ObjOutput As New Models.XSD.TRetConsSitNFe
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModelNota

            Dim WSController As New WebServiceController

            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe_NfeConsultaProtocolo)

            'MONTA OBJETO XML
            ObjInput.versao = Models.XSD.TVerConsSitNFe.Item310
            ' tpAmb is converted into the 3.10 TAmb enum, which is a different type from the XSD4
            ' one.
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD.TAmb), ObjConfig.tpAmb)
            ' CONSULTAR is the only service value sent for a key query.
            ObjInput.xServ = Models.XSD.TConsSitNFeXServ.CONSULTAR
            ObjInput.chNFe = chNFe

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "ConsultarChaveReq")

            ' The NF2 method name is used for every state in this call.
            XmlOutput = ObjWS.nfeConsultaNF2(XmlInput)
            CreateFileTemp(XmlOutput.OuterXml, "ConsultarChaveResp")
            ' Parsed into the 3.10 TRetConsSitNFe model.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            ' Protocol data is read only when xMotivo does not contain "Rejei", a substring test
            ' on the message text rather than a check of cStat.
            If Not Retorno.xMotivo.Contains("Rejei") AndAlso Not ObjOutput.protNFe Is Nothing Then
                ' String.Contains is case-sensitive and ordinal, so "Rejeição" or "Rejeicao" skips
                ' the copy while "REJEIÇÃO" does not. When protNFe is present, infProt is read
                ' without its own Nothing check.
                Retorno.nProtNFe = ObjOutput.protNFe.infProt.nProt
                Retorno.dhReciboNFe = ObjOutput.protNFe.infProt.dhRecbto
                Retorno.chNFe = ObjOutput.protNFe.infProt.chNFe
                Retorno.DigestValue = ObjOutput.protNFe.infProt.digVal
            End If

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Layout 3.10 NFC-e event registration. It has no state branch; every state goes through
    ''' nfeRecepcaoEvento.
    ''' </summary>
    Public Function NFCe_RegistrarEvento(TEnvEvento As XmlNode) As Models.NFeRetornoModel
        Try
            Dim ObjOutput As New Models.XSD.TRetEnvEvento
            Dim XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The event enum for 3.10 NFC-e selects the endpoint.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe_RecepcaoEvento)

            CreateFileTemp(TEnvEvento.OuterXml, "RegistrarEventoReq")

            ' Called for every configured state, including PR, unlike the 4.00 NFC-e version.
            XmlOutput = ObjWS.nfeRecepcaoEvento(TEnvEvento)

            CreateFileTemp(XmlOutput.OuterXml, "RegistrarEventoResp")
            ' Parsed as the 3.10 TRetEnvEvento; only root status fields are copied.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Layout 3.10 NFC-e void-range request, sent unchanged.
    ''' </summary>
    Public Function NFCe_InutilizarFaixa(TInutNFe As XmlNode) As Models.NFeRetornoModel
        Try
            Dim ObjOutput As New Models.XSD.TRetInutNFe
            Dim XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The 3.10 void-range enum picks the endpoint.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe_NfeInutilizacao)

            CreateFileTemp(TInutNFe.OuterXml, "InutilizarFaixaReq")

            ' The NF2 name is used for all states here.
            XmlOutput = ObjWS.nfeInutilizacaoNF2(TInutNFe)
            CreateFileTemp(XmlOutput.OuterXml, "InutilizarFaixaResp")
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            ' As in the other void-range calls, the status sits inside infInut.
            Retorno.cStat = ObjOutput.infInut.cStat
            Retorno.xMotivo = ObjOutput.infInut.xMotivo
            Retorno.respXML = XmlOutput

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e layout 4.00 status query. It adds an MG method-name branch and treats a Nothing answer
    ''' as unavailable, returning cStat "0" instead of throwing.
    ''' </summary>
    Public Function NFe4_StatusServico(Optional ByVal UF As String = "") As Models.NFeRetornoModel
        ' The saved UF is restored in Finally on every exit, including the early "0" return below.
        Dim UF_before As String = ObjConfig.UF
        Try
            Dim ObjInput As New Models.XSD4.TConsStatServ
            Dim ObjOutput As New Models.XSD4.TRetConsStatServ
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim versaoDados As String = "4.00"

            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            If UF = "" Then
                UF = ObjConfig.UF
            End If
            ' Overwritten before setWSObjects, which reads the target state only from ObjConfig.
            ObjConfig.UF = UF

            ' The NF-e 4.00 status enum differs from the NFC-e one, so the two families reach
            ' separate endpoints.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe4_NfeStatusServico)

            'MONTA OBJETO XML
            ObjInput.versao = versaoDados
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD4.TAmb), ObjConfig.tpAmb)
            ObjInput.xServ = Models.XSD4.TConsStatServXServ.STATUS
            ' cUF is derived from the requested UF, so it matches the endpoint chosen above.
            ObjInput.cUF = XmlController.getEnum(GetType(Models.XSD4.TCodUfIBGE), XmlController.getcUF(UF))

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "StatusServicoReq")

            ' MG proxies expose the version 4 methods under names ending in 4. Every other state
            ' uses the NF name.
            If UF = "MG" Then
                ' MG is matched by exact, case-sensitive comparison, so a value such as "mg" takes
                ' the other branch.
                XmlOutput = ObjWS.nfeStatusServico4(XmlInput)
            Else
                ' Every state other than MG takes this branch, including BA and PR.
                XmlOutput = ObjWS.nfeStatusServicoNF(XmlInput)
            End If

            ' When the proxy call returns Nothing, the result is cStat "0" with no respXML, and no
            ' response file is written. Callers must check for "0" before reading respXML.
            If XmlOutput Is Nothing Then
                ' A Return in Try still runs Finally, so UF is restored even on this path, and
                ' respXML stays Nothing.
                Retorno.cStat = "0"
                Retorno.xMotivo = "Servidor Indisponível"
                Return Retorno
            End If

            ' The response file is written only when an answer came back.
            CreateFileTemp(XmlOutput.OuterXml, "StatusServicoResp")
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            XmlInput = Nothing
            XmlOutput = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        Finally
            ObjConfig.UF = UF_before
        End Try

    End Function

    ''' <summary>
    ''' NF-e 4.00 batch send. It has a Nothing check and two branches: a retConsReciNFe root is
    ''' converted, and anything else is deserialized directly as TRetEnviNFe.
    ''' </summary>
    Public Function NFe4_Enviar(TEnviNFe As XmlNode) As Models.NFeRetornoModel
        Try
            Dim TRetEnvio As New Models.XSD4.TRetEnviNFe
            Dim XML As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The endpoint follows the configured UF; no state-specific method name is used for
            ' sending.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe4_NFeAutorizacao)

            CreateFileTemp(TEnviNFe.OuterXml, "EnviarReq")
            ' The node is sent unchanged, on the same method name for all states.
            XML = ObjWS.nfeAutorizacaoLote(TEnviNFe)

            ' Same unavailable-server result as in the status call. The request file has already
            ' been written at this point.
            If XML Is Nothing Then
                Retorno.cStat = "0"
                Retorno.xMotivo = "Servidor Indisponível"
                Return Retorno
            End If

            CreateFileTemp(XML.OuterXml, "EnviarResp")

            ' The synchronous answer is recognized by its root name alone.
            If XML.Name = "retConsReciNFe" Then
                Dim ObjRet As Models.XSD4.TRetConsReciNFe = XmlController.CreateObject(XML.OuterXml, New Models.XSD4.TRetConsReciNFe)

                TRetEnvio = New Models.XSD4.TRetEnviNFe

                TRetEnvio.versao = ObjRet.versao
                TRetEnvio.tpAmb = ObjRet.tpAmb
                TRetEnvio.verAplic = ObjRet.verAplic
                TRetEnvio.cStat = ObjRet.cStat
                TRetEnvio.xMotivo = ObjRet.xMotivo
                TRetEnvio.cUF = ObjRet.cUF
                TRetEnvio.dhRecbto = ObjRet.dhRecbto
                ' The ?. operator and FirstOrDefault leave Item as Nothing when the answer has no
                ' protocol. Only the first protocol is kept.
                TRetEnvio.Item = ObjRet.protNFe?.FirstOrDefault()

                ' respXML is the re-serialized batch-answer form, not the saved response.
                XML = XmlController.CreateXmlDoc(TRetEnvio, True, False)
            Else
                ' Any root other than retConsReciNFe goes to CreateObject, which throws if it
                ' cannot map the text.
                TRetEnvio = XmlController.CreateObject(XML.OuterXml, New Models.XSD4.TRetEnviNFe)
            End If

            ' The status comes from whichever object the branch produced.
            Retorno.cStat = TRetEnvio.cStat
            Retorno.xMotivo = TRetEnvio.xMotivo
            Retorno.respXML = XML

            XML = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 4.00 contingency send. It has no Nothing check and writes no temp files; otherwise it
    ''' converts answers like NFe4_Enviar.
    ''' </summary>
    Public Function NFe4_EnviarContingencia(TEnviNFe As XmlNode) As Models.NFeRetornoModel
        Try
            Dim TRetEnvio As New Models.XSD4.TRetEnviNFe
            Dim XML As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The contingency service enum picks a different endpoint set for the same batch
            ' format as NFe4_Enviar.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe4Contingencia_NFeAutorizacao)

            ' In contingency, neither the request nor the response is written to the temp folder.
            XML = ObjWS.nfeAutorizacaoLote(TEnviNFe)

            ' The same root-name test as the normal send decides whether a conversion is needed.
            If XML.Name = "retConsReciNFe" Then
                Dim ObjRet As Models.XSD4.TRetConsReciNFe = XmlController.CreateObject(XML.OuterXml, New Models.XSD4.TRetConsReciNFe)

                TRetEnvio = New Models.XSD4.TRetEnviNFe

                TRetEnvio.versao = ObjRet.versao
                TRetEnvio.tpAmb = ObjRet.tpAmb
                TRetEnvio.verAplic = ObjRet.verAplic
                TRetEnvio.cStat = ObjRet.cStat
                TRetEnvio.xMotivo = ObjRet.xMotivo
                TRetEnvio.cUF = ObjRet.cUF
                TRetEnvio.dhRecbto = ObjRet.dhRecbto
                ' Only the first protocol survives the conversion, as in the normal send.
                TRetEnvio.Item = ObjRet.protNFe?.FirstOrDefault()

                ' In the converted case, respXML is the rebuilt TRetEnviNFe rather than the
                ' service's node.
                XML = XmlController.CreateXmlDoc(TRetEnvio, True, False)
            Else
                ' Other roots are parsed directly; a parse failure is rethrown.
                TRetEnvio = XmlController.CreateObject(XML.OuterXml, New Models.XSD4.TRetEnviNFe)
            End If

            ' Only cStat and xMotivo are exposed as fields.
            Retorno.cStat = TRetEnvio.cStat
            Retorno.xMotivo = TRetEnvio.xMotivo
            Retorno.respXML = XML

            XML = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Function NFe4_EnviarZIP(TEnviNFe As XmlNode) As Models.NFeRetornoModel
        Try
            Dim TRetEnvio As New Models.XSD4.TRetEnviNFe
            Dim XML As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe4_NFeAutorizacao)

            CreateFileTemp(TEnviNFe.OuterXml, "EnviarReq")

            CreateFileTemp(XML.OuterXml, "EnviarResp")

            If XML.Name = "retConsReciNFe" Then
                Dim ObjRet As Models.XSD4.TRetConsReciNFe = XmlController.CreateObject(XML.OuterXml, New Models.XSD4.TRetConsReciNFe)

                TRetEnvio = New Models.XSD4.TRetEnviNFe

                TRetEnvio.versao = ObjRet.versao
                TRetEnvio.tpAmb = ObjRet.tpAmb
                TRetEnvio.verAplic = ObjRet.verAplic
                TRetEnvio.cStat = ObjRet.cStat
                TRetEnvio.xMotivo = ObjRet.xMotivo
                TRetEnvio.cUF = ObjRet.cUF
                TRetEnvio.dhRecbto = ObjRet.dhRecbto
                TRetEnvio.Item = ObjRet.protNFe(0)

                XML = XmlController.CreateXmlDoc(TRetEnvio, True, False)
            Else
                TRetEnvio = XmlController.CreateObject(XML.OuterXml, New Models.XSD4.TRetEnviNFe)
            End If

            Retorno.cStat = TRetEnvio.cStat
            Retorno.xMotivo = TRetEnvio.xMotivo
            Retorno.respXML = XML

            XML = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 4.00 receipt query. MG uses its own method name, and there is no Nothing check.
    ''' </summary>
    Public Function NFe4_ConsultarRecibo(nRec As String) As Models.NFeRetornoModel
        Try
            Dim ObjInput As New Models.XSD4.TConsReciNFe
            Dim ObjOutput As New Models.XSD4.TRetConsReciNFe
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim versaoDados As String = "4.00"
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The endpoint follows ObjConfig.UF, the same value the MG branch tests below.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe4_NFeRetAutorizacao)

            'MONTA OBJETO XML
            ObjInput.versao = versaoDados
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD4.TAmb), ObjConfig.tpAmb)
            ' nRec is copied into the request without any check.
            ObjInput.nRec = nRec

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "ConsultarReciboReq")

            ' MG has its own method name for the receipt query; other states use
            ' nfeRetAutorizacaoLote.
            If ObjConfig.UF = "MG" Then
                ' Like the other MG branches, this matches "MG" exactly.
                XmlOutput = ObjWS.nfeRetAutorizacao4(XmlInput)
            Else
                ' All non-MG states use the Lote method name.
                XmlOutput = ObjWS.nfeRetAutorizacaoLote(XmlInput)
            End If

            CreateFileTemp(XmlOutput.OuterXml, "ConsultarReciboResp")
            ' Batch-level results only; per-invoice protocols are left in respXML.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            XmlInput = Nothing
            XmlOutput = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 4.00 receipt query against the contingency endpoints. There is no MG branch, and the
    ''' same ConsultarReciboReq/Resp file names as the normal query are used.
    ''' </summary>
    Public Function NFe4_ConsultarReciboContingencia(nRec As String) As Models.NFeRetornoModel
        Try
            Dim ObjInput As New Models.XSD4.TConsReciNFe
            Dim ObjOutput As New Models.XSD4.TRetConsReciNFe
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim versaoDados As String = "4.00"
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The contingency enum selects a separate endpoint set for the same request format.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe4Contingencia_NFeRetAutorizacao)

            'MONTA OBJETO XML
            ObjInput.versao = versaoDados
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD4.TAmb), ObjConfig.tpAmb)
            ObjInput.nRec = nRec

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "ConsultarReciboReq")

            ' Every state, including MG, uses the Lote method name on this path.
            XmlOutput = ObjWS.nfeRetAutorizacaoLote(XmlInput)

            CreateFileTemp(XmlOutput.OuterXml, "ConsultarReciboResp")
            ' Parsed into the same TRetConsReciNFe model as the normal query.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            XmlInput = Nothing
            XmlOutput = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 4.00 key query. It returns cStat "0" when the proxy gives back Nothing, and otherwise
    ''' picks protocol data either from protNFe or from the last registered event.
    ''' </summary>
    Public Function NFe4_ConsultarChave(chNFe As String) As Models.NFeRetornoModelNota
        Try
            Dim ObjInput As New Models.XSD4.TConsSitNFe
            Dim ObjOutput As New Models.XSD4.TRetConsSitNFe
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModelNota

            Dim WSController As New WebServiceController

            ' The key-query enum selects the endpoint from the configured UF.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe4_NfeConsultaProtocolo)

            'MONTA OBJETO XML
            ObjInput.versao = Models.XSD4.TVerConsSitNFe.Item400
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD4.TAmb), ObjConfig.tpAmb)
            ObjInput.xServ = Models.XSD4.TConsSitNFeXServ.CONSULTAR
            ' The key is passed through as given.
            ObjInput.chNFe = chNFe

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "ConsultarChaveReq")

            ' The NF method name is used for every state in this version.
            XmlOutput = ObjWS.nfeConsultaNF(XmlInput)

            ' Returns before any file is written or any parsing happens. The request file has
            ' already been saved above.
            If XmlOutput Is Nothing Then
                Retorno.cStat = "0"
                Retorno.xMotivo = "Servidor Indisponível"
                Return Retorno
            End If

            CreateFileTemp(XmlOutput.OuterXml, "ConsultarChaveResp")
            ' Parsed into TRetConsSitNFe, which holds both protNFe and the procEventoNFe list used
            ' below.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            ' The "Rejei" text test comes first. The cStat values checked below decide whether the
            ' protocol is read from protNFe or from the event list.
            If Not Retorno.xMotivo.Contains("Rejei") Then
                ' Only for these two cStat values are the protocol, receipt time, key and digest
                ' taken from protNFe.
                If Retorno.cStat = "100" OrElse Retorno.cStat = "110" Then
                    ' Worked case: cStat "100" or "110" copies nProt, dhRecbto, chNFe and digVal
                    ' from protNFe.infProt. protNFe is read here without a Nothing check.
                    Retorno.nProtNFe = ObjOutput.protNFe.infProt.nProt
                    Retorno.dhReciboNFe = ObjOutput.protNFe.infProt.dhRecbto
                    Retorno.chNFe = ObjOutput.protNFe.infProt.chNFe
                    Retorno.DigestValue = ObjOutput.protNFe.infProt.digVal
                Else
                    ' For any other non-rejected answer, the last entry of procEventoNFe supplies
                    ' protocol number, registration time and key. DigestValue is not set on this
                    ' path.
                    If Not ObjOutput.procEventoNFe Is Nothing Then
                        ' LastOrDefault picks the final element. With three events listed, the
                        ' third one supplies nProt, dhRegEvento and chNFe.
                        Retorno.nProtNFe = ObjOutput.procEventoNFe.LastOrDefault.retEvento.infEvento.nProt
                        Retorno.dhReciboNFe = ObjOutput.procEventoNFe.LastOrDefault.retEvento.infEvento.dhRegEvento
                        Retorno.chNFe = ObjOutput.procEventoNFe.LastOrDefault.retEvento.infEvento.chNFe
                    End If
                End If
            End If

            XmlInput = Nothing
            XmlOutput = Nothing
            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 4.00 event registration. PR and BA take a different method name, and a Nothing answer
    ''' becomes cStat "0".
    ''' </summary>
    Public Function NFe4_RegistrarEvento(TEnvEvento As XmlNode) As Models.NFeRetornoModel
        Try
            Dim ObjOutput As New Models.XSD4.TRetEnvEvento
            Dim XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The endpoint and the branch below both depend on ObjConfig.UF as configured.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe4_RecepcaoEvento)

            CreateFileTemp(TEnvEvento.OuterXml, "RegistrarEventoReq")

            ' BA and PR use the NF-suffixed event method in version 4. All other states use
            ' nfeRecepcaoEvento.
            If ObjConfig.UF = "PR" OrElse ObjConfig.UF = "BA" Then
                'http://www.fazenda.pr.gov.br/modules/conteudo/conteudo.php?conteudo=2914
                XmlOutput = ObjWS.nfeRecepcaoEventoNF(TEnvEvento)
            Else
                ' Every state except PR and BA takes this branch.
                XmlOutput = ObjWS.nfeRecepcaoEvento(TEnvEvento)
            End If

            ' The request file is already written; no response file is written on this path.
            If XmlOutput Is Nothing Then
                Retorno.cStat = "0"
                Retorno.xMotivo = "Servidor Indisponível"
                Return Retorno
            End If

            CreateFileTemp(XmlOutput.OuterXml, "RegistrarEventoResp")
            ' Only root status fields of TRetEnvEvento are copied; per-event results stay in
            ' respXML.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            XmlOutput = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 4.00 void-range request. It has an MG method-name branch and a Nothing check.
    ''' </summary>
    Public Function NFe4_InutilizarFaixa(TInutNFe As XmlNode) As Models.NFeRetornoModel
        Try
            Dim ObjOutput As New Models.XSD4.TRetInutNFe
            Dim XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The void-range enum picks the endpoint by the configured UF.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe4_NfeInutilizacao)

            CreateFileTemp(TInutNFe.OuterXml, "InutilizarFaixaReq")

            ' MG uses its own method name for voiding a number range.
            If ObjConfig.UF = "MG" Then
                ' Exact comparison with "MG", as in the other MG branches.
                XmlOutput = ObjWS.nfeInutilizacao4(TInutNFe)
            Else
                ' Every state other than MG uses the NF name.
                XmlOutput = ObjWS.nfeInutilizacaoNF(TInutNFe)
            End If

            ' The request file is kept; nothing is parsed when the proxy returns Nothing.
            If XmlOutput Is Nothing Then
                Retorno.cStat = "0"
                Retorno.xMotivo = "Servidor Indisponível"
                Return Retorno
            End If

            CreateFileTemp(XmlOutput.OuterXml, "InutilizarFaixaResp")
            ' Parsed as TRetInutNFe; the status is nested in infInut.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            ' cStat and xMotivo come from infInut here, the same as in the other void-range calls.
            Retorno.cStat = ObjOutput.infInut.cStat
            ' A parsed answer without infInut makes this read throw, and the exception is
            ' rethrown.
            Retorno.xMotivo = ObjOutput.infInut.xMotivo
            Retorno.respXML = XmlOutput

            XmlOutput = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Looks up a taxpayer registration. The optional identifiers default to Nothing, and
    ''' String.IsNullOrEmpty treats Nothing and "" alike, so passing CNPJ = "" and CPF = "123" sends
    ''' the CPF.
    ''' </summary>
    Public Function NFe4_ConsultaCadastro(Optional ByVal UF As String = "", Optional ByVal CNPJ As String = Nothing, Optional ByVal CPF As String = Nothing, Optional ByVal InscricaoEstadual As String = Nothing) As Models.NFeRetornoModel
        ' Captured outside Try so that Finally can restore it on every path, including the
        ' missing-identifier throw.
        Dim UF_before As String = ObjConfig.UF
        Try
            Dim ObjInput As New Models.XSD.TConsCad
            Dim ObjOutput As New Models.XSD.TRetConsCad
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            ' The registration request uses the XSD model family and its own version, even in this
            ' version 4 method.
            Dim versaoDados As String = "2.00"

            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' UF selects both the endpoint, through ObjConfig.UF, and the state sent in infCons.
            ' The configured value is restored in Finally.
            If UF = "" Then
                UF = ObjConfig.UF
            End If
            ' setWSObjects reads the target state only from ObjConfig.
            ObjConfig.UF = UF

            ' The NF-e 4.00 registration enum selects the endpoint for the requested state.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe4_NfeConsultaCadastro)

            'MONTA OBJETO XML
            ObjInput.versao = versaoDados

            ' infCons is assigned a new instance before any of its fields are written.
            ObjInput.infCons = New Models.XSD.TConsCadInfCons

            ' The UF string has to be a TUfCons member name for this conversion.
            ObjInput.infCons.UF = XmlController.getEnum(GetType(Models.XSD.TUfCons), CStr(XmlController.getEnum(GetType(Models.XSD.TUfCons), UF)))

            ' CONSCAD is the only service value this request sends; no tpAmb is set on it.
            ObjInput.infCons.xServ = Models.XSD.TConsCadInfConsXServ.CONSCAD

            ' Exactly one identifier is sent, with the precedence CNPJ, then CPF, then state
            ' registration. If CNPJ is given, CPF and IE are ignored.
            If Not String.IsNullOrEmpty(CNPJ) Then
                ObjInput.infCons.ItemElementName = Models.XSD.ItemChoiceType9.CNPJ
                ObjInput.infCons.Item = CNPJ
            ElseIf Not String.IsNullOrEmpty(CPF) Then
                ObjInput.infCons.ItemElementName = Models.XSD.ItemChoiceType9.CPF
                ObjInput.infCons.Item = CPF
            ElseIf Not String.IsNullOrEmpty(InscricaoEstadual) Then
                ObjInput.infCons.ItemElementName = Models.XSD.ItemChoiceType9.IE
                ObjInput.infCons.Item = InscricaoEstadual
            Else
                ' With no identifier, this throws before any request is built or sent. Finally
                ' still restores UF.
                Throw New System.Exception("Faltando informar CNPJ/CPF ou Inscrição Estadual")
            End If

            ' Built only after an identifier has been chosen.
            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            ' The registration lookup is saved under the same file names as the status call
            ' ("StatusServicoReq"/"StatusServicoResp").
            CreateFileTemp(XmlInput.OuterXml, "StatusServicoReq")

            ' Version 4 uses consultaCadastro; the 3.10 method below uses consultaCadastro2.
            XmlOutput = ObjWS.consultaCadastro(XmlInput)

            CreateFileTemp(XmlOutput.OuterXml, "StatusServicoResp")
            ' Parsed into TRetConsCad, whose status lives inside infCons.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            ' In the registration answer, the status is inside infCons rather than at the root.
            Retorno.cStat = ObjOutput.infCons.cStat
            ' Nothing else from the registration answer is copied; the taxpayer data is available
            ' only through respXML.
            Retorno.xMotivo = ObjOutput.infCons.xMotivo
            Retorno.respXML = XmlOutput

            XmlInput = Nothing
            XmlOutput = Nothing

            Return Retorno
        Catch ex As Exception
            Throw
        Finally
            ObjConfig.UF = UF_before
        End Try

    End Function

    ''' <summary>
    ''' NF-e 3.10 status query. BA and PR use the NF method name; it has no Nothing check, and UF is
    ''' restored in Finally.
    ''' </summary>
    Public Function NFe_StatusServico(Optional ByVal UF As String = "") As Models.NFeRetornoModel
        ' Saved before Try so that Finally can put it back on every exit.
        Dim UF_before As String = ObjConfig.UF
        Try
            Dim ObjInput As New Models.XSD.TConsStatServ
            Dim ObjOutput As New Models.XSD.TRetConsStatServ
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim versaoDados As String = "3.10"

            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            If UF = "" Then
                UF = ObjConfig.UF
            End If
            ' Must be set before setWSObjects reads the config.
            ObjConfig.UF = UF

            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe_NfeStatusServico)

            'MONTA OBJETO XML
            ObjInput.versao = versaoDados
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD.TAmb), ObjConfig.tpAmb)
            ObjInput.xServ = Models.XSD.TConsStatServXServ.STATUS
            ' cUF comes from the same requested UF that chose the endpoint.
            ObjInput.cUF = XmlController.getEnum(GetType(Models.XSD.TCodUfIBGE), XmlController.getcUF(UF))

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "StatusServicoReq")

            ' In layout 3.10, BA and PR use the NF method name; the other states use NF2.
            If UF = "BA" OrElse UF = "PR" Then
                ' Chosen by the requested UF, not the configured one, because ObjConfig.UF was
                ' already overwritten with it.
                XmlOutput = ObjWS.nfeStatusServicoNF(XmlInput)
            Else
                ' All other states use the NF2 name.
                XmlOutput = ObjWS.nfeStatusServicoNF2(XmlInput)
            End If

            CreateFileTemp(XmlOutput.OuterXml, "StatusServicoResp")
            ' Parsed into the 3.10 TRetConsStatServ model.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            Return Retorno
        Catch ex As Exception
            Throw
        Finally
            ObjConfig.UF = UF_before
        End Try

    End Function
    ''' <summary>
    ''' NF-e 3.10 batch send. A retConsReciNFe root is converted into TRetEnviNFe, and any other
    ''' root is parsed directly.
    ''' </summary>
    Public Function NFe_Enviar(TEnviNFe As XmlNode) As Models.NFeRetornoModel
        Try
            Dim TRetEnvio As New Models.XSD.TRetEnviNFe
            Dim XML As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The endpoint follows the configured UF; the same method name is used for every
            ' state.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe_NFeAutorizacao)

            CreateFileTemp(TEnviNFe.OuterXml, "EnviarReq")
            ' The caller's node is sent unchanged.
            XML = ObjWS.nfeAutorizacaoLote(TEnviNFe)

            CreateFileTemp(XML.OuterXml, "EnviarResp")

            ' Only the root name decides whether a conversion is needed.
            If XML.Name = "retConsReciNFe" Then
                Dim ObjRet As Models.XSD.TRetConsReciNFe = XmlController.CreateObject(XML.OuterXml, New Models.XSD.TRetConsReciNFe)

                TRetEnvio = New Models.XSD.TRetEnviNFe

                TRetEnvio.versao = ObjRet.versao
                TRetEnvio.tpAmb = ObjRet.tpAmb
                TRetEnvio.verAplic = ObjRet.verAplic
                TRetEnvio.cStat = ObjRet.cStat
                TRetEnvio.xMotivo = ObjRet.xMotivo
                TRetEnvio.cUF = ObjRet.cUF
                TRetEnvio.dhRecbto = ObjRet.dhRecbto
                ' Item stays Nothing when protNFe is missing or empty; otherwise it takes the
                ' first protocol.
                TRetEnvio.Item = ObjRet.protNFe?.FirstOrDefault()

                ' respXML becomes the rebuilt batch answer in this branch.
                XML = XmlController.CreateXmlDoc(TRetEnvio, True, False)
            Else
                ' Any other root is deserialized directly; a mismatch makes CreateObject throw.
                TRetEnvio = XmlController.CreateObject(XML.OuterXml, New Models.XSD.TRetEnviNFe)
            End If

            ' Only the status fields are exposed; the protocol is available through respXML.
            Retorno.cStat = TRetEnvio.cStat
            Retorno.xMotivo = TRetEnvio.xMotivo
            Retorno.respXML = XML

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 3.10 contingency send. The answer is handled as in NFe_Enviar, on the contingency
    ''' endpoint set.
    ''' </summary>
    Public Function NFe_EnviarContingencia(TEnviNFe As XmlNode) As Models.NFeRetornoModel
        Try
            Dim TRetEnvio As New Models.XSD.TRetEnviNFe
            Dim XML As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' Unlike NFe4_EnviarContingencia, this 3.10 contingency send does write the request
            ' and response files.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFeContingencia_NFeAutorizacao)

            CreateFileTemp(TEnviNFe.OuterXml, "EnviarReq")
            ' The same method name as the normal send, on the contingency proxy.
            XML = ObjWS.nfeAutorizacaoLote(TEnviNFe)

            CreateFileTemp(XML.OuterXml, "EnviarResp")

            ' Same root-name test as the normal send.
            If XML.Name = "retConsReciNFe" Then
                Dim ObjRet As Models.XSD.TRetConsReciNFe = XmlController.CreateObject(XML.OuterXml, New Models.XSD.TRetConsReciNFe)

                TRetEnvio = New Models.XSD.TRetEnviNFe

                TRetEnvio.versao = ObjRet.versao
                TRetEnvio.tpAmb = ObjRet.tpAmb
                TRetEnvio.verAplic = ObjRet.verAplic
                TRetEnvio.cStat = ObjRet.cStat
                TRetEnvio.xMotivo = ObjRet.xMotivo
                TRetEnvio.cUF = ObjRet.cUF
                TRetEnvio.dhRecbto = ObjRet.dhRecbto
                ' Only the first protocol is kept in the converted answer.
                TRetEnvio.Item = ObjRet.protNFe?.FirstOrDefault()

                ' respXML is rebuilt from the converted object here.
                XML = XmlController.CreateXmlDoc(TRetEnvio, True, False)
            Else
                ' Other roots are parsed directly as TRetEnviNFe.
                TRetEnvio = XmlController.CreateObject(XML.OuterXml, New Models.XSD.TRetEnviNFe)
            End If

            Retorno.cStat = TRetEnvio.cStat
            Retorno.xMotivo = TRetEnvio.xMotivo
            Retorno.respXML = XML

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 3.10 receipt query. PR uses nfeRetAutorizacao, the other states use the Lote name, and
    ''' there is no Nothing check.
    ''' </summary>
    Public Function NFe_ConsultarRecibo(nRec As String) As Models.NFeRetornoModel
        Try
            Dim ObjInput As New Models.XSD.TConsReciNFe
            Dim ObjOutput As New Models.XSD.TRetConsReciNFe
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim versaoDados As String = "3.10"
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The endpoint follows ObjConfig.UF, the same value the PR branch checks.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe_NFeRetAutorizacao)

            'MONTA OBJETO XML
            ObjInput.versao = versaoDados
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD.TAmb), ObjConfig.tpAmb)
            ' nRec is copied as given.
            ObjInput.nRec = nRec

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "ConsultarReciboReq")

            ' For PR, the 3.10 receipt query is called as nfeRetAutorizacao rather than the Lote
            ' name.
            If ObjConfig.UF = "PR" Then
                ' PR is matched exactly and case-sensitively.
                XmlOutput = ObjWS.nfeRetAutorizacao(XmlInput)
            Else
                ' Every state except PR uses the Lote name.
                XmlOutput = ObjWS.nfeRetAutorizacaoLote(XmlInput)
            End If

            CreateFileTemp(XmlOutput.OuterXml, "ConsultarReciboResp")
            ' Batch-level status only; per-invoice protocols stay in respXML.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 3.10 receipt query on the contingency endpoints. It has no PR branch and reuses the
    ''' normal query's file names.
    ''' </summary>
    Public Function NFe_ConsultarReciboContingencia(nRec As String) As Models.NFeRetornoModel
        Try
            Dim ObjInput As New Models.XSD.TConsReciNFe
            Dim ObjOutput As New Models.XSD.TRetConsReciNFe
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim versaoDados As String = "3.10"
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The contingency enum selects the endpoint set.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFeContingencia_NFeRetAutorizacao)

            'MONTA OBJETO XML
            ObjInput.versao = versaoDados
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD.TAmb), ObjConfig.tpAmb)
            ObjInput.nRec = nRec

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "ConsultarReciboReq")

            ' The Lote name is used for every state on this path, PR included.
            XmlOutput = ObjWS.nfeRetAutorizacaoLote(XmlInput)

            CreateFileTemp(XmlOutput.OuterXml, "ConsultarReciboResp")
            ' Parsed into the 3.10 TRetConsReciNFe.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 3.10 key query. PR uses nfeConsultaNF and the others use nfeConsultaNF2; protocol data
    ''' is picked from protNFe or from the last event.
    ''' </summary>
    Public Function NFe_ConsultarChave(chNFe As String) As Models.NFeRetornoModelNota
        Try
            Dim ObjInput As New Models.XSD.TConsSitNFe
            Dim ObjOutput As New Models.XSD.TRetConsSitNFe
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModelNota

            Dim WSController As New WebServiceController

            ' The key-query enum picks the endpoint by the configured UF.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe_NfeConsultaProtocolo)

            'MONTA OBJETO XML
            ObjInput.versao = Models.XSD.TVerConsSitNFe.Item310
            ObjInput.tpAmb = XmlController.getEnum(GetType(Models.XSD.TAmb), ObjConfig.tpAmb)
            ObjInput.xServ = Models.XSD.TConsSitNFeXServ.CONSULTAR
            ' The access key is passed through unchanged.
            ObjInput.chNFe = chNFe

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "ConsultarChaveReq")

            ' For PR, the 3.10 key query uses nfeConsultaNF; the other states use nfeConsultaNF2.
            If ObjConfig.UF = "PR" Then
                ' Exact match on PR, as in the other PR branches.
                XmlOutput = ObjWS.nfeConsultaNF(XmlInput)
            Else
                ' All other states use the NF2 name.
                XmlOutput = ObjWS.nfeConsultaNF2(XmlInput)
            End If

            CreateFileTemp(XmlOutput.OuterXml, "ConsultarChaveResp")
            ' Parsed into TRetConsSitNFe with both protNFe and procEventoNFe available.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            ' This uses the same protocol and event selection as the version 4 key query, but with
            ' the 3.10 model types.
            If Not Retorno.xMotivo.Contains("Rejei") Then
                ' Worked case: xMotivo without "Rejei" and cStat "110" reads protNFe. Any other
                ' non-rejected cStat falls through to the event list.
                If Retorno.cStat = "100" OrElse Retorno.cStat = "110" Then
                    Retorno.nProtNFe = ObjOutput.protNFe.infProt.nProt
                    Retorno.dhReciboNFe = ObjOutput.protNFe.infProt.dhRecbto
                    Retorno.chNFe = ObjOutput.protNFe.infProt.chNFe
                    Retorno.DigestValue = ObjOutput.protNFe.infProt.digVal
                Else
                    If Not ObjOutput.procEventoNFe Is Nothing Then
                        ' The last event in the list supplies the values; DigestValue is left
                        ' unset on this path.
                        Retorno.nProtNFe = ObjOutput.procEventoNFe.LastOrDefault.retEvento.infEvento.nProt
                        Retorno.dhReciboNFe = ObjOutput.procEventoNFe.LastOrDefault.retEvento.infEvento.dhRegEvento
                        Retorno.chNFe = ObjOutput.procEventoNFe.LastOrDefault.retEvento.infEvento.chNFe
                    End If
                End If
            End If

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 3.10 event registration. It has no state branch and no Nothing check.
    ''' </summary>
    Public Function NFe_RegistrarEvento(TEnvEvento As XmlNode) As Models.NFeRetornoModel
        Try
            Dim ObjOutput As New Models.XSD.TRetEnvEvento
            Dim XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The 3.10 NF-e event enum selects the endpoint.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe_RecepcaoEvento)

            CreateFileTemp(TEnvEvento.OuterXml, "RegistrarEventoReq")

            ' Every state uses this name in layout 3.10, including PR and BA.
            XmlOutput = ObjWS.nfeRecepcaoEvento(TEnvEvento)

            CreateFileTemp(XmlOutput.OuterXml, "RegistrarEventoResp")
            ' Only the envelope-level status is copied afterwards.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.cStat
            Retorno.xMotivo = ObjOutput.xMotivo
            Retorno.respXML = XmlOutput

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 3.10 void-range request. PR uses the NF name and the other states use NF2.
    ''' </summary>
    Public Function NFe_InutilizarFaixa(TInutNFe As XmlNode) As Models.NFeRetornoModel
        Try
            Dim ObjOutput As New Models.XSD.TRetInutNFe
            Dim XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            ' The 3.10 void-range enum selects the endpoint by the configured UF.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe_NfeInutilizacao)

            CreateFileTemp(TInutNFe.OuterXml, "InutilizarFaixaReq")

            ' For PR, the 3.10 void-range request uses the NF method; the other states use NF2.
            If ObjConfig.UF = "PR" Then
                ' Exact match on PR.
                XmlOutput = ObjWS.nfeInutilizacaoNF(TInutNFe)
            Else
                ' Every state other than PR goes here.
                XmlOutput = ObjWS.nfeInutilizacaoNF2(TInutNFe)
            End If

            CreateFileTemp(XmlOutput.OuterXml, "InutilizarFaixaResp")
            ' The status is read from infInut below, as in the other void-range calls.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            Retorno.cStat = ObjOutput.infInut.cStat
            Retorno.xMotivo = ObjOutput.infInut.xMotivo
            Retorno.respXML = XmlOutput

            Return Retorno
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' NF-e 3.10 registration lookup. It chooses the identifier in the same CNPJ, CPF, IE order as
    ''' the version 4 method and restores UF in Finally.
    ''' </summary>
    Public Function NFe_ConsultaCadastro(Optional ByVal UF As String = "", Optional ByVal CNPJ As String = Nothing, Optional ByVal CPF As String = Nothing, Optional ByVal InscricaoEstadual As String = Nothing) As Models.NFeRetornoModel
        ' Saved outside Try so that the missing-identifier throw still leads to a restore.
        Dim UF_before As String = ObjConfig.UF
        Try
            Dim ObjInput As New Models.XSD.TConsCad
            Dim ObjOutput As New Models.XSD.TRetConsCad
            Dim XmlInput, XmlOutput As XmlNode
            Dim ObjWS As Object = Nothing
            Dim versaoDados As String = "2.00"

            Dim Retorno As New Models.NFeRetornoModel

            Dim WSController As New WebServiceController

            If UF = "" Then
                UF = ObjConfig.UF
            End If
            ' Must hold the requested state before setWSObjects runs.
            ObjConfig.UF = UF

            ' The 3.10 registration enum selects the endpoint for the requested state.
            Call WSController.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFe_NfeConsultaCadastro)

            'MONTA OBJETO XML
            ObjInput.versao = versaoDados

            ObjInput.infCons = New Models.XSD.TConsCadInfCons

            ' The requested UF is converted the same way as in the version 4 lookup, so it has to
            ' be a TUfCons member name.
            ObjInput.infCons.UF = XmlController.getEnum(GetType(Models.XSD.TUfCons), CStr(XmlController.getEnum(GetType(Models.XSD.TUfCons), UF)))

            ObjInput.infCons.xServ = Models.XSD.TConsCadInfConsXServ.CONSCAD

            ' A non-empty CNPJ wins, even when CPF or IE are also given.
            If Not String.IsNullOrEmpty(CNPJ) Then
                ObjInput.infCons.ItemElementName = Models.XSD.ItemChoiceType9.CNPJ
                ObjInput.infCons.Item = CNPJ
            ElseIf Not String.IsNullOrEmpty(CPF) Then
                ObjInput.infCons.ItemElementName = Models.XSD.ItemChoiceType9.CPF
                ObjInput.infCons.Item = CPF
            ElseIf Not String.IsNullOrEmpty(InscricaoEstadual) Then
                ObjInput.infCons.ItemElementName = Models.XSD.ItemChoiceType9.IE
                ObjInput.infCons.Item = InscricaoEstadual
            Else
                ' Raised before any request is built, saved or sent.
                Throw New System.Exception("Faltando informar CNPJ/CPF ou Inscrição Estadual")
            End If

            XmlInput = XmlController.CreateXmlDoc(ObjInput, True, False)
            CreateFileTemp(XmlInput.OuterXml, "StatusServicoReq")

            ' Layout 3.10 calls consultaCadastro2; the version 4 path calls consultaCadastro. Both
            ' send the same XSD model with versao 2.00.
            XmlOutput = ObjWS.consultaCadastro2(XmlInput)

            CreateFileTemp(XmlOutput.OuterXml, "StatusServicoResp")
            ' Parsed into TRetConsCad; the status is nested in infCons.
            ObjOutput = XmlController.CreateObject(XmlOutput.OuterXml, ObjOutput)

            ' Only the status fields are copied; registration data stays in respXML.
            Retorno.cStat = ObjOutput.infCons.cStat
            Retorno.xMotivo = ObjOutput.infCons.xMotivo
            Retorno.respXML = XmlOutput

            Return Retorno
        Catch ex As Exception
            Throw
        Finally
            ObjConfig.UF = UF_before
        End Try

    End Function

    ''' <summary>
    ''' Every method relies on ObjConfig, so an instance can only be created with a config. tpAmb is
    ''' normalized once here rather than on each request.
    ''' </summary>
    Public Sub New(ByVal NFeConfig As Models.NFeConfigModel)
        ' The constructor writes tpAmb back into the config object it was given before storing it.
        ' Every later request reads tpAmb from that stored config.
        NFeConfig.tpAmb = CStr(Uteis.nz(NFeConfig.tpAmb, "2"))

        ' This single field is the config that all request-building and endpoint selection read.
        ObjConfig = NFeConfig
    End Sub
    ''' <summary>
    ''' Returns the stored config, including any tpAmb value set in the constructor.
    ''' </summary>
    Public ReadOnly Property NFeConfig() As Models.NFeConfigModel
        Get
            Return ObjConfig
        End Get
    End Property
    ''' <summary>
    ''' Saves a request or response copy in ObjConfig.PathFolderTemp. Any exception is caught and
    ''' only printed to the console, so a failed save never stops a web service call.
    ''' </summary>
    Private Sub CreateFileTemp(Content As String, FileName As String)
        ' The Try wraps only the file write, so a save failure cannot change the result of the web
        ' service call that follows.
        Try
            ' Content, target folder and base name are passed straight through. The folder comes
            ' from the config on every call, so changing PathFolderTemp affects later saves.
            XmlController.CreateXmlFile(Content, ObjConfig.PathFolderTemp, FileName, True)
        Catch ex As Exception
            ' The same console message is printed for any exception from the save, not only for a
            ' missing folder.
            Console.WriteLine("Pasta temporária para a criação do XML de requisição, não encontrado")
        End Try
    End Sub

    ''' <summary>
    ''' No return type is declared, so the result is Object. A UTF-8 round trip gives back the same
    ''' text, except that unpaired surrogates come back as U+FFFD.
    ''' </summary>
    Private Shared Function EncodeUTF8(str As String)
        ' A Nothing str makes GetBytes throw ArgumentNullException.
        Dim Bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(str)

        ' Decodes the full byte array, from index 0 for Bytes.Length bytes.
        Return System.Text.Encoding.UTF8.GetString(Bytes, 0, Bytes.Length)
    End Function
    ''' <summary>
    ''' All the work is the side effect of BuscarURls(False); the function always returns Nothing.
    ''' </summary>
    Public Shared Function AtualizarUrlsNFCe()
        ' The call runs only for its side effects; its outcome is not passed to the caller.
        Alrarel.ConsultaUrlNfce.Api.Consultar.BuscarURls(False)
        Return Nothing
    End Function
End Class
End Namespace
