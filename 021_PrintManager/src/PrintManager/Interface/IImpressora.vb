' Sets out the members a printer implementation must provide: connection and model settings,
' printing from line lists or from raw text, logo handling, a connection test, saving settings,
' and a parameterless event for implementations to raise.
Namespace PrintManager.Interface
Public Interface IImpressora
    Property NomeImpressora As String
    Property Fabricante As Mireria.Configuracao.Enuns.PMDLLFabricante
    Property PortaIP As String
    Property PortaVelocidade As String
    Property Modelo As String
    ''' <summary>
    ''' This property is read-only, so the printable width comes from the implementation rather than
    ''' from callers.
    ''' </summary>
    ReadOnly Property QuantidadeCaracteresImprimiveis As Integer
    Sub Imprimir(Documento As List(Of LinhaImpressao), Optional ImprimirLogo As Boolean = False)
    ''' <summary>
    ''' The optional 54 is separate from the QuantidadeCaracteresImprimiveis property and applies
    ''' only when the caller omits it.
    ''' </summary>
    Sub Imprimir(Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho), Optional ImprimirLogo As Boolean = False, Optional QuantidadeCaracteresImprimiveis As Integer = 54)
    ''' <summary>
    ''' This overload takes prebuilt text and a font size instead of structured lines.
    ''' </summary>
    Sub Imprimir(Documento As Text.StringBuilder, tamanhoFonte As Integer, Optional ImprimirLogo As Boolean = False)
    Sub AcionarGaveta()
    Event ImpressaoFinalizada()
    Sub ImprimirLogoMarca()
    Function CarregarLogoMarca(caminhoImagem As String) As Boolean
    Function TestarConexao() As Boolean
    Sub SalvarConfiguracao()
End Interface
End Namespace
