Namespace Modelo
    ''' <summary>
    ''' Store data (table A_CAIXA_EMPRESA).
    ''' </summary>
    <Serializable>
    Public Class Empresa
        Inherits ModeloBase

        Public Property Nome As String
        Public Property RazaoSocial As String
        Public Property NomeFantasia As String
        Public Property CNPJ As String
        Public Property IE As String
        Public Property Endereco As String
        Public Property Numero As String
        Public Property Bairro As String
        Public Property Cidade As String
        Public Property UF As String
        Public Property CEP As String
        Public Property Fone As String
        Public Property TrocaMensagem As String
        Public Property TrocaPrazoDias As Integer
        Public Property IM As String
        Public Property CodigoCidade As Integer
        Public Property RegimeTributario As Integer
        Public Property MensagemPadraoECF As String
        Public Property TaxaServico As Double
        Public Property EmpresaMei As Boolean
        Public Property EmpresaSat As Boolean
        Public Property MFEChaveValidador As String
        Public Property NFCe_CodigoCSC As String
        Public Property NFCe_CodigoCSC_Ordem As String
        Public Property BriveVo_csc_id As String
        Public Property BriveVo_csc_token As String
        Public Property BriveVo_nfce_ambiente As Integer
        Public Property BriveVo_nfce_modelo As Integer
        Public Property BriveVo_nfce_proximo_numero As Integer
        Public Property BriveVo_nfce_serie As Long
        Public Property BrivevoNfceNumeroCaixa As String
        ' The store's digital certificate (file as Base64, password) and its cloud account (033's CertificateCloud).
        <MemoPropriedade>
        Public Property CertificadoDigital_Arquivo As String
        Public Property CertificadoDigital_Senha As String
        Public Property CertificadoDigital_ID As String
        Public Property CertificadoDigital_Secret As String
        Public Property Complemento As String
        Public Property Fax As String
        Public Property Contato As String
        Public Property TipoPrecoAtacado As String
        Public Property tabela_preco_empresa As String
        Public Property FuncoesCaixa_LimiteParaSangria As Decimal
        Public Property CertificadoDigital_NuvemAtivada As Boolean
        <MemoPropriedade>
        Public Property QueroBonus_JsonConfig As String
        <MemoPropriedade>
        Public Property CupomSorteioConfiguracao As String
        <Versionamento.VersaoBancoDados(Versionamento.VersaoBanco.v82)>
        Public Property cartao_cadastro_proprio As Boolean
        <IgnorarPropriedade>
        Public Property MfePos As List(Of IntegrarLojasMFePOS)
    End Class
End Namespace
