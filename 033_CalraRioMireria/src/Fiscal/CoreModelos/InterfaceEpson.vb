''' <summary>
''' Declarations of the Epson fiscal printer library (InterfaceEpsonNF.dll) that the Epson driver
''' calls. Each function answers 0 on success and an error code otherwise; EPSON_Obter_Estado_Impressora
''' then tells what failed. Buffers the library fills are passed ByRef or as a StringBuilder; the ByRef
''' ones go to the library as a StringBuilder (Mono does not marshal VB's ByRef strings).
''' </summary>
Public Module InterfaceEpson

    Public Declare Ansi Function EPSON_Config_Aliquota Lib "InterfaceEpsonNF.dll" (ByVal aliquota As String, ByVal iss As Boolean) As Integer
    Public Declare Ansi Function EPSON_Config_Dados_Sintegra Lib "InterfaceEpsonNF.dll" (ByVal estabelecimento As String, ByVal endereco As String, ByVal numero As String, ByVal complemento As String, ByVal bairro As String, ByVal cidade As String, ByVal cep As String, ByVal uf As String, ByVal fax As String, ByVal fone As String, ByVal contato As String) As Integer
    Public Declare Ansi Function EPSON_Config_Relatorio_Gerencial Lib "InterfaceEpsonNF.dll" (ByVal nome As String) As Integer
    Public Declare Ansi Function EPSON_Config_Totalizador_NaoFiscal Lib "InterfaceEpsonNF.dll" (ByVal nome As String, ByVal indice As Integer) As Integer
    Public Declare Ansi Function EPSON_Fiscal_Abrir_Cupom Lib "InterfaceEpsonNF.dll" (ByVal cnpjCpf As String, ByVal nome As String, ByVal endereco1 As String, ByVal endereco2 As String, ByVal posicao As Integer) As Integer
    Public Declare Ansi Function EPSON_Fiscal_Cancelar_Cupom Lib "InterfaceEpsonNF.dll" () As Integer
    Public Declare Ansi Function EPSON_Fiscal_Cancelar_Item Lib "InterfaceEpsonNF.dll" (ByVal item As String) As Integer
    Public Declare Ansi Function EPSON_Fiscal_Cancelar_Ultimo_Item Lib "InterfaceEpsonNF.dll" () As Integer
    Public Declare Ansi Function EPSON_Fiscal_Desconto_Acrescimo_Item Lib "InterfaceEpsonNF.dll" (ByVal valor As String, ByVal casasDecimais As Integer, ByVal desconto As Boolean, ByVal percentual As Boolean) As Integer
    Public Declare Ansi Function EPSON_Fiscal_Desconto_Acrescimo_Subtotal Lib "InterfaceEpsonNF.dll" (ByVal valor As String, ByVal casasDecimais As Integer, ByVal desconto As Boolean, ByVal percentual As Boolean) As Integer
    Public Declare Ansi Function EPSON_Fiscal_Fechar_Cupom Lib "InterfaceEpsonNF.dll" (ByVal cortarPapel As Boolean, ByVal adicional As Boolean) As Integer
    Public Declare Ansi Function EPSON_Fiscal_Imprimir_MensagemEX Lib "InterfaceEpsonNF.dll" (ByVal mensagem As String) As Integer
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Fiscal_Obter_SubTotal", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Fiscal_Obter_SubTotal_(ByVal subTotal As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Fiscal_Obter_SubTotal(ByRef subTotal As String) As Integer
        Dim subTotal_ As New System.Text.StringBuilder(subTotal, Math.Max(Len(subTotal), 1))
        EPSON_Fiscal_Obter_SubTotal = EPSON_Fiscal_Obter_SubTotal_(subTotal_)
        subTotal = subTotal_.ToString()
    End Function
    Public Declare Ansi Function EPSON_Fiscal_Pagamento Lib "InterfaceEpsonNF.dll" (ByVal forma As String, ByVal valor As String, ByVal casasDecimais As Integer, ByVal descricao1 As String, ByVal descricao2 As String) As Integer
    Public Declare Ansi Function EPSON_Fiscal_Vender_Item Lib "InterfaceEpsonNF.dll" (ByVal codigo As String, ByVal descricao As String, ByVal quantidade As String, ByVal casasQuantidade As Integer, ByVal unidade As String, ByVal preco As String, ByVal casasPreco As Integer, ByVal aliquota As String, ByVal linhas As Integer) As Integer
    Public Declare Ansi Function EPSON_Impressora_Abrir_Gaveta Lib "InterfaceEpsonNF.dll" () As Integer
    Public Declare Ansi Function EPSON_Impressora_Avancar_Papel Lib "InterfaceEpsonNF.dll" (ByVal linhas As Integer) As Integer
    Public Declare Ansi Function EPSON_Impressora_Cortar_Papel Lib "InterfaceEpsonNF.dll" () As Integer
    Public Declare Ansi Function EPSON_NaoFiscal_Abrir_CCD Lib "InterfaceEpsonNF.dll" (ByVal forma As String, ByVal valor As String, ByVal casasDecimais As Integer, ByVal parcelas As String) As Integer
    Public Declare Ansi Function EPSON_NaoFiscal_Abrir_Comprovante Lib "InterfaceEpsonNF.dll" (ByVal cnpjCpf As String, ByVal nome As String, ByVal endereco1 As String, ByVal endereco2 As String, ByVal posicao As Integer) As Integer
    Public Declare Ansi Function EPSON_NaoFiscal_Abrir_Relatorio_Gerencial Lib "InterfaceEpsonNF.dll" (ByVal indice As String) As Integer
    Public Declare Ansi Function EPSON_NaoFiscal_Cancelar_Comprovante Lib "InterfaceEpsonNF.dll" () As Integer
    Public Declare Ansi Function EPSON_NaoFiscal_Fechar_CCD Lib "InterfaceEpsonNF.dll" (ByVal cortarPapel As Boolean) As Integer
    Public Declare Ansi Function EPSON_NaoFiscal_Fechar_Comprovante Lib "InterfaceEpsonNF.dll" (ByVal cortarPapel As Boolean) As Integer
    Public Declare Ansi Function EPSON_NaoFiscal_Fechar_Relatorio_Gerencial Lib "InterfaceEpsonNF.dll" (ByVal cortarPapel As Boolean) As Integer
    Public Declare Ansi Function EPSON_NaoFiscal_Fundo_Troco Lib "InterfaceEpsonNF.dll" (ByVal valor As String, ByVal casasDecimais As Integer) As Integer
    Public Declare Ansi Function EPSON_NaoFiscal_Imprimir_Linha Lib "InterfaceEpsonNF.dll" (ByVal linha As String) As Integer
    Public Declare Ansi Function EPSON_NaoFiscal_Pagamento Lib "InterfaceEpsonNF.dll" (ByVal forma As String, ByVal valor As String, ByVal casasDecimais As Integer, ByVal descricao1 As String, ByVal descricao2 As String) As Integer
    Public Declare Ansi Function EPSON_NaoFiscal_Sangria Lib "InterfaceEpsonNF.dll" (ByVal valor As String, ByVal casasDecimais As Integer) As Integer
    Public Declare Ansi Function EPSON_NaoFiscal_Vender_Item Lib "InterfaceEpsonNF.dll" (ByVal totalizador As String, ByVal valor As String, ByVal casasDecimais As Integer) As Integer
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Contadores", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Contadores_(ByVal contadores As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Contadores(ByRef contadores As String) As Integer
        Dim contadores_ As New System.Text.StringBuilder(contadores, Math.Max(Len(contadores), 1))
        EPSON_Obter_Contadores = EPSON_Obter_Contadores_(contadores_)
        contadores = contadores_.ToString()
    End Function
    Public Declare Ansi Function EPSON_Obter_Dados_Impressora Lib "InterfaceEpsonNF.dll" (ByVal dados As System.Text.StringBuilder) As Integer
    Public Declare Ansi Function EPSON_Obter_Dados_Jornada Lib "InterfaceEpsonNF.dll" (ByVal dados As System.Text.StringBuilder) As Integer
    Public Declare Ansi Function EPSON_Obter_Dados_MF_MFD Lib "InterfaceEpsonNF.dll" (ByVal inicio As String, ByVal fim As String, ByVal tipoFaixa As Integer, ByVal tipoDownload As Integer, ByVal tipoArquivo As Integer, ByVal formato As Integer, ByVal arquivo As String) As Integer
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Dados_Ultima_RZ", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Dados_Ultima_RZ_(ByVal dados As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Dados_Ultima_RZ(ByRef dados As String) As Integer
        Dim dados_ As New System.Text.StringBuilder(dados, Math.Max(Len(dados), 1))
        EPSON_Obter_Dados_Ultima_RZ = EPSON_Obter_Dados_Ultima_RZ_(dados_)
        dados = dados_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Dados_Usuario", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Dados_Usuario_(ByVal dados As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Dados_Usuario(ByRef dados As String) As Integer
        Dim dados_ As New System.Text.StringBuilder(dados, Math.Max(Len(dados), 1))
        EPSON_Obter_Dados_Usuario = EPSON_Obter_Dados_Usuario_(dados_)
        dados = dados_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Data_Hora_Jornada", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Data_Hora_Jornada_(ByVal dataHora As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Data_Hora_Jornada(ByRef dataHora As String) As Integer
        Dim dataHora_ As New System.Text.StringBuilder(dataHora, Math.Max(Len(dataHora), 1))
        EPSON_Obter_Data_Hora_Jornada = EPSON_Obter_Data_Hora_Jornada_(dataHora_)
        dataHora = dataHora_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Estado_Cupom", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Estado_Cupom_(ByVal estado As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Estado_Cupom(ByRef estado As String) As Integer
        Dim estado_ As New System.Text.StringBuilder(estado, Math.Max(Len(estado), 1))
        EPSON_Obter_Estado_Cupom = EPSON_Obter_Estado_Cupom_(estado_)
        estado = estado_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Estado_Impressora", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Estado_Impressora_(ByVal estado As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Estado_Impressora(ByRef estado As String) As Integer
        Dim estado_ As New System.Text.StringBuilder(estado, Math.Max(Len(estado), 1))
        EPSON_Obter_Estado_Impressora = EPSON_Obter_Estado_Impressora_(estado_)
        estado = estado_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_GT", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_GT_(ByVal grandeTotal As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_GT(ByRef grandeTotal As String) As Integer
        Dim grandeTotal_ As New System.Text.StringBuilder(grandeTotal, Math.Max(Len(grandeTotal), 1))
        EPSON_Obter_GT = EPSON_Obter_GT_(grandeTotal_)
        grandeTotal = grandeTotal_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Hora_Relogio", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Hora_Relogio_(ByVal dataHora As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Hora_Relogio(ByRef dataHora As String) As Integer
        Dim dataHora_ As New System.Text.StringBuilder(dataHora, Math.Max(Len(dataHora), 1))
        EPSON_Obter_Hora_Relogio = EPSON_Obter_Hora_Relogio_(dataHora_)
        dataHora = dataHora_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Informacao_Ultimo_Documento", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Informacao_Ultimo_Documento_(ByVal dados As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Informacao_Ultimo_Documento(ByRef dados As String) As Integer
        Dim dados_ As New System.Text.StringBuilder(dados, Math.Max(Len(dados), 1))
        EPSON_Obter_Informacao_Ultimo_Documento = EPSON_Obter_Informacao_Ultimo_Documento_(dados_)
        dados = dados_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Numero_ECF_Loja", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Numero_ECF_Loja_(ByVal numero As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Numero_ECF_Loja(ByRef numero As String) As Integer
        Dim numero_ As New System.Text.StringBuilder(numero, Math.Max(Len(numero), 1))
        EPSON_Obter_Numero_ECF_Loja = EPSON_Obter_Numero_ECF_Loja_(numero_)
        numero = numero_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Numero_Usuario", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Numero_Usuario_(ByVal numero As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Numero_Usuario(ByRef numero As String) As Integer
        Dim numero_ As New System.Text.StringBuilder(numero, Math.Max(Len(numero), 1))
        EPSON_Obter_Numero_Usuario = EPSON_Obter_Numero_Usuario_(numero_)
        numero = numero_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Tabela_Aliquotas", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Tabela_Aliquotas_(ByVal tabela As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Tabela_Aliquotas(ByRef tabela As String) As Integer
        Dim tabela_ As New System.Text.StringBuilder(tabela, Math.Max(Len(tabela), 1))
        EPSON_Obter_Tabela_Aliquotas = EPSON_Obter_Tabela_Aliquotas_(tabela_)
        tabela = tabela_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Tabela_Pagamentos", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Tabela_Pagamentos_(ByVal tabela As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Tabela_Pagamentos(ByRef tabela As String) As Integer
        Dim tabela_ As New System.Text.StringBuilder(tabela, Math.Max(Len(tabela), 1))
        EPSON_Obter_Tabela_Pagamentos = EPSON_Obter_Tabela_Pagamentos_(tabela_)
        tabela = tabela_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Tabela_Relatorios_Gerenciais", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Tabela_Relatorios_Gerenciais_(ByVal tabela As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Tabela_Relatorios_Gerenciais(ByRef tabela As String) As Integer
        Dim tabela_ As New System.Text.StringBuilder(tabela, Math.Max(Len(tabela), 1))
        EPSON_Obter_Tabela_Relatorios_Gerenciais = EPSON_Obter_Tabela_Relatorios_Gerenciais_(tabela_)
        tabela = tabela_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Venda_Bruta", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Venda_Bruta_(ByVal vendaBruta As System.Text.StringBuilder, ByVal grandeTotal As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Venda_Bruta(ByRef vendaBruta As String, ByRef grandeTotal As String) As Integer
        Dim vendaBruta_ As New System.Text.StringBuilder(vendaBruta, Math.Max(Len(vendaBruta), 1))
        Dim grandeTotal_ As New System.Text.StringBuilder(grandeTotal, Math.Max(Len(grandeTotal), 1))
        EPSON_Obter_Venda_Bruta = EPSON_Obter_Venda_Bruta_(vendaBruta_, grandeTotal_)
        vendaBruta = vendaBruta_.ToString()
        grandeTotal = grandeTotal_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_Obter_Versao_SWBasicoEX", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_Obter_Versao_SWBasicoEX_(ByVal versao As System.Text.StringBuilder, ByVal versaoDll As System.Text.StringBuilder, ByVal data As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_Obter_Versao_SWBasicoEX(ByRef versao As String, ByRef versaoDll As String, ByRef data As String) As Integer
        Dim versao_ As New System.Text.StringBuilder(versao, Math.Max(Len(versao), 1))
        Dim versaoDll_ As New System.Text.StringBuilder(versaoDll, Math.Max(Len(versaoDll), 1))
        Dim data_ As New System.Text.StringBuilder(data, Math.Max(Len(data), 1))
        EPSON_Obter_Versao_SWBasicoEX = EPSON_Obter_Versao_SWBasicoEX_(versao_, versaoDll_, data_)
        versao = versao_.ToString()
        versaoDll = versaoDll_.ToString()
        data = data_.ToString()
    End Function
    Public Declare Ansi Function EPSON_RelatorioFiscal_Abrir_Jornada Lib "InterfaceEpsonNF.dll" () As Integer
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_RelatorioFiscal_Leitura_MF", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_RelatorioFiscal_Leitura_MF_(ByVal inicio As String, ByVal fim As String, ByVal tipo As String, ByVal dados As System.Text.StringBuilder, ByVal arquivo As String, ByVal retorno As String, ByVal tamanho As Integer) As Integer
    End Function
    Public Function EPSON_RelatorioFiscal_Leitura_MF(ByVal inicio As String, ByVal fim As String, ByVal tipo As String, ByRef dados As String, ByVal arquivo As String, ByVal retorno As String, ByVal tamanho As Integer) As Integer
        Dim dados_ As New System.Text.StringBuilder(dados, Math.Max(Len(dados), 1))
        EPSON_RelatorioFiscal_Leitura_MF = EPSON_RelatorioFiscal_Leitura_MF_(inicio, fim, tipo, dados_, arquivo, retorno, tamanho)
        dados = dados_.ToString()
    End Function
    <System.Runtime.InteropServices.DllImport("InterfaceEpsonNF.dll", EntryPoint:="EPSON_RelatorioFiscal_RZ", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling:=True)>
    Private Function EPSON_RelatorioFiscal_RZ_(ByVal data As String, ByVal hora As String, ByVal horarioVerao As Integer, ByVal mapa As System.Text.StringBuilder) As Integer
    End Function
    Public Function EPSON_RelatorioFiscal_RZ(ByVal data As String, ByVal hora As String, ByVal horarioVerao As Integer, ByRef mapa As String) As Integer
        Dim mapa_ As New System.Text.StringBuilder(mapa, Math.Max(Len(mapa), 1))
        EPSON_RelatorioFiscal_RZ = EPSON_RelatorioFiscal_RZ_(data, hora, horarioVerao, mapa_)
        mapa = mapa_.ToString()
    End Function
    Public Declare Ansi Function EPSON_RelatorioFiscal_Salvar_LeituraX Lib "InterfaceEpsonNF.dll" (ByVal arquivo As String) As Integer
    Public Declare Ansi Function EPSON_Serial_Abrir_Porta Lib "InterfaceEpsonNF.dll" (ByVal velocidade As Integer, ByVal porta As String) As Integer
    Public Declare Ansi Function EPSON_Serial_Fechar_Porta Lib "InterfaceEpsonNF.dll" () As Integer
    Public Declare Ansi Function EPSON_RelatorioFiscal_LeituraX Lib "InterfaceEpsonNF.dll" () As Integer

End Module
