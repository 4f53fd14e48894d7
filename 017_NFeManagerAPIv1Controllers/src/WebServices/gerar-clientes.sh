#!/bin/bash
# Gera wsNFCe_310.vb: os 30 clientes SOAP 3.10 de NFC-e (5 grupos de UF x 6 servicos) que o
# WebServiceController cria, no molde dos clientes gerados pelo wsdl (SoapHttpClientProtocol,
# estilo Bare, cabecalho nfeCabecMsg, resposta em nfeResultMsg), so com o metodo que o NFeController chama.
# Uso: bash gerar-clientes.sh (a partir desta pasta).
cd "$(dirname "$0")"
# servico | classe | classe no PR | metodo | namespace do wsdl
SERVICOS="NfeStatusServico|NfeStatusServico2|NfeStatusServico3|nfeStatusServicoNF2|NfeStatusServico2
NFeAutorizacao|NfeAutorizacao|NfeAutorizacao3|nfeAutorizacaoLote|NfeAutorizacao
NFeRetAutorizacao|NfeRetAutorizacao|NfeRetAutorizacao3|nfeRetAutorizacaoLote|NfeRetAutorizacao
NfeConsultaProtocolo|NfeConsulta2|NfeConsulta3|nfeConsultaNF2|NfeConsulta2
RecepcaoEvento|RecepcaoEvento|RecepcaoEvento|nfeRecepcaoEvento|RecepcaoEvento
NfeInutilizacao|NfeInutilizacao2|NfeInutilizacao3|nfeInutilizacaoNF2|NfeInutilizacao2"
{
echo "' Gerado por WebServices/gerar-clientes.sh: clientes SOAP 3.10 de NFC-e (um namespace por UF e servico)."
echo "Imports System.Web.Services.Description.SoapBindingUse"
echo "Imports System.Web.Services.Protocols"
echo "Imports System.Xml"
echo "Imports System.Xml.Serialization"
for UF in AM PR MT RS SVRS; do
  echo "$SERVICOS" | while IFS='|' read -r SRV CLS CLSPR MET NS; do
    [ "$UF" = PR ] && CLS=$CLSPR
    W="http://www.portalfiscal.inf.br/nfe/wsdl/$NS"
    cat <<VB

Namespace wsNFCe_${UF}_${SRV}
    <System.ComponentModel.DesignerCategory("code"), System.Web.Services.WebServiceBinding(Name:="${CLS}Soap", [Namespace]:=$CLS.W)>
    Public Class $CLS
        Inherits SoapHttpClientProtocol
        Friend Const W As String = "$W"
        Public nfeCabecMsgValue As nfeCabecMsg
        <SoapHeader("nfeCabecMsgValue", Direction:=SoapHeaderDirection.InOut), SoapDocumentMethod(W & "/$MET", Use:=Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function $MET(<XmlElement([Namespace]:=W)> nfeDadosMsg As XmlNode) As <XmlElement("nfeResultMsg", [Namespace]:=W)> XmlNode
            Return CType(Me.Invoke("$MET", New Object() {nfeDadosMsg})(0), XmlNode)
        End Function
    End Class
    <XmlType([Namespace]:=$CLS.W), XmlRoot([Namespace]:=$CLS.W, IsNullable:=False)>
    Public Class nfeCabecMsg
        Inherits SoapHeader
        Public cUF As String
        Public versaoDados As String
    End Class
End Namespace
VB
  done
done
} > wsNFCe_310.vb
