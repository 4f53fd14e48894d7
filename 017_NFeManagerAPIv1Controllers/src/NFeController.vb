''' <summary>
''' Sends NFC-e requests to the tax authority's web services and reduces each reply to a status
''' code, a reason and the reply XML. Each public method follows the same path:
''' WebServiceController.setWSObjects fills a late-bound proxy for one service, the request XML is
''' built or taken from the caller, request and reply are written as temp files, and the reply is
''' deserialized into its XSD return type whose cStat and xMotivo go into an NFeRetornoModel. Every
''' call reads its settings from the one config object given to the constructor. Errors from the
''' proxy or deserialization are rethrown, while temp-file errors are swallowed.
''' </summary>
Public Class NFeController

    ''' <summary>
    ''' Config shared by every call: tpAmb, UF and PathFolderTemp are read from it, and
    ''' NFCe_StatusServico changes its UF for the length of one call.
    ''' </summary>
    Private ObjConfig As Models.NFeConfigModel

    Public Sub New(NFeConfig As Models.NFeConfigModel)
        ' tpAmb goes through Uteis.nz with "2" as the fallback before the config is stored, so
        ' every request built later reads the adjusted value.
        NFeConfig.tpAmb = Uteis.nz(NFeConfig.tpAmb, "2")
        Me.ObjConfig = NFeConfig
    End Sub

    ''' <summary>
    ''' Object with all settings to write, validate, digital sign, send to SEFAZ
    ''' </summary>
    Public ReadOnly Property NFeConfig() As Models.NFeConfigModel
        Get
            Return ObjConfig
        End Get
    End Property

    Public Function NFCe_StatusServico(Optional UF As String = "") As Models.NFeRetornoModel
        ' Saved so the Finally block can put the configured UF back even when the call throws;
        ' without it, a query for another state would leave the shared config on that state for
        ' later calls.
        Dim oldUF = ObjConfig.UF

        Try
            Dim TConsStatServ As New Models.XSD.TConsStatServ
            Dim TRetConsStatServ As New Models.XSD.TRetConsStatServ
            Dim xml, xmlResp As System.Xml.XmlNode
            Dim ObjWS As Object = Nothing
            Dim NFeRetorno As New Models.NFeRetornoModel
            Dim objWSC As New WebServiceController


            ' An empty argument means the configured state is queried.
            If UF = "" Then UF = ObjConfig.UF

            ' UF is written into the config before setWSObjects runs, because that call is handed
            ' the whole config object.
            ObjConfig.UF = UF

            ' ObjWS starts as Nothing and is declared As Object. The proxy calls below are
            ' late bound, so they depend on setWSObjects filling it, and a wrong method name
            ' only fails at runtime.
            objWSC.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe_NfeStatusServico)

            ' The layout version is a literal here, while NFCe_ConsultarChave uses an enum member
            ' for the same value.
            TConsStatServ.versao = "3.10"
            TConsStatServ.tpAmb = XmlController.getEnum(GetType(Models.XSD.TAmb), ObjConfig.tpAmb)
            TConsStatServ.xServ = Models.XSD.TConsStatServXServ.STATUS
            ' The UF text becomes a numeric code through getcUF and is then mapped onto the
            ' TCodUfIBGE enum.
            TConsStatServ.cUF = XmlController.getEnum(GetType(Models.XSD.TCodUfIBGE), XmlController.getcUF(UF))
            xml = XmlController.CreateXmlDoc(TConsStatServ, True)

            ' A failure to write this log file is swallowed inside CreateFileTemp, so logging can
            ' never stop the service call.
            CreateFileTemp(xml.OuterXml, "StatusServicoReq")

            'chamada do webservice
            xmlResp = ObjWS.nfeStatusServicoNF2(xml)

            CreateFileTemp(xmlResp.OuterXml, "StatusServicoResp")

            ' CreateObject is given a fresh instance and its result replaces the variable, so the
            ' New above serves only as the target type.
            TRetConsStatServ = XmlController.CreateObject(xmlResp.OuterXml, TRetConsStatServ)

            NFeRetorno.cStat = TRetConsStatServ.cStat
            NFeRetorno.xMotivo = TRetConsStatServ.xMotivo
            NFeRetorno.respXML = xmlResp

            Return NFeRetorno

        Catch ex As Exception
            ' Rethrows the original exception, and the Finally block still restores UF.
            Throw
        Finally
            ObjConfig.UF = oldUF
        End Try

    End Function

    ''' <summary>
    ''' Send the NFe to Sefaz and return response
    ''' </summary>
    Public Function NFCe_Enviar(TEnviNFe As System.Xml.XmlNode) As Models.NFeRetornoModel

        Try
            Dim TRetEnviNFe As New Models.XSD.TRetEnviNFe
            Dim xmlResp As System.Xml.XmlNode
            Dim ObjWS As Object = Nothing
            Dim NFeRetorno As New Models.NFeRetornoModel
            Dim objWSC As New WebServiceController

            ' Unlike the status query, this call does not change UF, so the configured state's
            ' endpoint is used.
            objWSC.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe_NFeAutorizacao)

            ' The caller's node is logged and sent as given, and no envelope is built here.
            CreateFileTemp(TEnviNFe.OuterXml, "EnviarReq")

            'chamada do webservice
            xmlResp = ObjWS.nfeAutorizacaoLote(TEnviNFe)

            CreateFileTemp(xmlResp.OuterXml, "EnviarResp")

            ' The reply root is checked by name. A retConsReciNFe reply is turned into a
            ' TRetEnviNFe, so callers see the same type on both branches.
            If xmlResp.Name = "retConsReciNFe" Then

                Dim TRetConsReciNFe As Models.XSD.TRetConsReciNFe

                TRetConsReciNFe = XmlController.CreateObject(xmlResp.OuterXml, New Models.XSD.TRetConsReciNFe)

                TRetEnviNFe = New Models.XSD.TRetEnviNFe
                TRetEnviNFe.versao = TRetConsReciNFe.versao
                TRetEnviNFe.tpAmb = TRetConsReciNFe.tpAmb
                TRetEnviNFe.verAplic = TRetConsReciNFe.verAplic
                TRetEnviNFe.cStat = TRetConsReciNFe.cStat
                TRetEnviNFe.xMotivo = TRetConsReciNFe.xMotivo
                TRetEnviNFe.cUF = TRetConsReciNFe.cUF
                TRetEnviNFe.dhRecbto = TRetConsReciNFe.dhRecbto
                ' Only the first protocol is kept, when the reply carries one.
                TRetEnviNFe.Item = TRetConsReciNFe.protNFe?.FirstOrDefault()


                ' In this branch respXML holds the rebuilt TRetEnviNFe document rather than the
                ' raw reply. The raw reply is still written to the EnviarResp temp file.
                xmlResp = XmlController.CreateXmlDoc(TRetEnviNFe, True)
            Else
                ' For any other root name, the reply is deserialized straight into TRetEnviNFe.
                TRetEnviNFe = XmlController.CreateObject(xmlResp.OuterXml, New Models.XSD.TRetEnviNFe)
            End If

            NFeRetorno.cStat = TRetEnviNFe.cStat
            NFeRetorno.xMotivo = TRetEnviNFe.xMotivo
            NFeRetorno.respXML = xmlResp

            Return NFeRetorno

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Consulta o resultado do Lote enviado
    ''' </summary>
    ''' <param name="nRec">Identificador do lote enviado (Recibo)</param>
    Public Function NFCe_ConsultarRecibo(nRec As String) As Models.NFeRetornoModel

        Try
            Dim TConsReciNFe As New Models.XSD.TConsReciNFe
            Dim TRetConsReciNFe As New Models.XSD.TRetConsReciNFe
            Dim xml, xmlResp As System.Xml.XmlNode
            Dim ObjWS As Object = Nothing
            Dim NFeRetorno As New Models.NFeRetornoModel
            Dim objWSC As New WebServiceController

            ' The receipt lookup uses its own service enum, so it may reach a different endpoint
            ' from the one that took the batch.
            objWSC.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe_NFeRetAutorizacao)

            TConsReciNFe.versao = "3.10"
            TConsReciNFe.tpAmb = XmlController.getEnum(GetType(Models.XSD.TAmb), ObjConfig.tpAmb)
            ' nRec is the receipt number taken from an earlier authorization reply.
            TConsReciNFe.nRec = nRec
            xml = XmlController.CreateXmlDoc(TConsReciNFe, True)

            CreateFileTemp(xml.OuterXml, "ConsultarReciboReq")

            'chamada do webservice
            xmlResp = ObjWS.nfeRetAutorizacaoLote(xml)

            CreateFileTemp(xmlResp.OuterXml, "ConsultarReciboResp")

            TRetConsReciNFe = XmlController.CreateObject(xmlResp.OuterXml, TRetConsReciNFe)

            NFeRetorno.cStat = TRetConsReciNFe.cStat
            NFeRetorno.xMotivo = TRetConsReciNFe.xMotivo
            NFeRetorno.respXML = xmlResp

            Return NFeRetorno

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Realiza a consulta do XML pela chave
    ''' </summary>
    ''' <param name="chNFe">Número da chave a ser consultada</param>
    Public Function NFCe_ConsultarChave(chNFe As String) As Models.NFeRetornoModel

        Try
            Dim TConsSitNFe As New Models.XSD.TConsSitNFe
            Dim TRetConsSitNFe As New Models.XSD.TRetConsSitNFe
            Dim xml, xmlResp As System.Xml.XmlNode
            Dim ObjWS As Object = Nothing
            Dim NFeRetorno As New Models.NFeRetornoModel
            Dim objWSC As New WebServiceController

            objWSC.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe_NfeConsultaProtocolo)

            ' The version is set through the TVerConsSitNFe enum because this schema type declares
            ' versao as an enum, not a string.
            TConsSitNFe.versao = Models.XSD.TVerConsSitNFe.Item310  '"3.10"
            TConsSitNFe.tpAmb = XmlController.getEnum(GetType(Models.XSD.TAmb), ObjConfig.tpAmb)
            TConsSitNFe.xServ = Models.XSD.TConsSitNFeXServ.CONSULTAR
            ' The access key is passed through without checks, so a malformed key only shows up in
            ' the returned cStat or as an exception.
            TConsSitNFe.chNFe = chNFe
            xml = XmlController.CreateXmlDoc(TConsSitNFe, True)

            CreateFileTemp(xml.OuterXml, "ConsultarChaveReq")

            'chamada do webservice
            xmlResp = ObjWS.nfeConsultaNF2(xml)

            CreateFileTemp(xmlResp.OuterXml, "ConsultarChaveResp")

            TRetConsSitNFe = XmlController.CreateObject(xmlResp.OuterXml, TRetConsSitNFe)

            NFeRetorno.cStat = TRetConsSitNFe.cStat
            NFeRetorno.xMotivo = TRetConsSitNFe.xMotivo
            NFeRetorno.respXML = xmlResp

            Return NFeRetorno

        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Function NFCe_RegistrarEvento(TEnvEvento As System.Xml.XmlNode) As Models.NFeRetornoModel
        Try
            Dim TRetEnvEvento As New Models.XSD.TRetEnvEvento
            Dim xmlResp As System.Xml.XmlNode
            Dim ObjWS As Object = Nothing
            Dim NFeRetorno As New Models.NFeRetornoModel
            Dim objWSC As New WebServiceController

            objWSC.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe_RecepcaoEvento)

            ' The caller supplies the complete event envelope. This method only logs it, sends it
            ' and parses the reply.
            CreateFileTemp(TEnvEvento.OuterXml, "RegistrarEventoReq")

            'chamada do webservice
            xmlResp = ObjWS.nfeRecepcaoEvento(TEnvEvento)

            CreateFileTemp(xmlResp.OuterXml, "RegistrarEventoResp")

            ' The reply is parsed as TRetEnvEvento, and only its batch-level cStat and xMotivo are
            ' returned, with per-event results left in respXML.
            TRetEnvEvento = XmlController.CreateObject(xmlResp.OuterXml, TRetEnvEvento)

            NFeRetorno.cStat = TRetEnvEvento.cStat
            NFeRetorno.xMotivo = TRetEnvEvento.xMotivo
            NFeRetorno.respXML = xmlResp

            Return NFeRetorno

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function NFCe_InutilizarFaixa(TInutNFe As System.Xml.XmlNode) As Models.NFeRetornoModel
        Try
            Dim TRetInutNFe As New Models.XSD.TRetInutNFe
            Dim xmlResp As System.Xml.XmlNode
            Dim ObjWS As Object = Nothing
            Dim NFeRetorno As New Models.NFeRetornoModel
            Dim objWSC As New WebServiceController

            objWSC.setWSObjects(ObjConfig, ObjWS, WebServiceController.SERVICO_WS_ENUM.NFCe_NfeInutilizacao)

            CreateFileTemp(TInutNFe.OuterXml, "InutilizarFaixaReq")

            'chamada do webservice
            xmlResp = ObjWS.nfeInutilizacaoNF2(TInutNFe)

            CreateFileTemp(xmlResp.OuterXml, "InutilizarFaixaResp")

            ' The reply is parsed as TRetInutNFe.
            TRetInutNFe = XmlController.CreateObject(xmlResp.OuterXml, TRetInutNFe)

            ' Unlike the other replies, this status is read from the nested infInut element. A
            ' reply without it raises a NullReferenceException, which the Catch rethrows.
            NFeRetorno.cStat = TRetInutNFe.infInut.cStat
            NFeRetorno.xMotivo = TRetInutNFe.infInut.xMotivo
            NFeRetorno.respXML = xmlResp

            Return NFeRetorno

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes the content as a file named after FileName in the configured temp folder. Each
    ''' service call logs its request with a Req suffix and its reply with a Resp suffix.
    ''' </summary>
    Private Sub CreateFileTemp(Content As String, FileName As String)
        Try
            ' Any exception here is caught and dropped, so a missing folder or a write error never
            ' changes the result returned to the caller.
            Controllers.XmlController.CreateXmlFile(Content, ObjConfig.PathFolderTemp, FileName, True)
        Catch ex As Exception
            'Não faz nada - não impacta no resultado do processamento
        End Try
    End Sub

End Class
