/*
 * Turns a SAT return code, passed as a string, into the Portuguese rejection or alert message for
 * that code. The single static method is a flat switch that keeps no state, so it is called
 * without creating an instance. The codes cover layout version, issuer and recipient identity,
 * item fields, the ICMS, PIS, COFINS and ISSQN tax groups, payments, totals, signature and
 * cancellation. Any unknown code gives an empty string.
 */
using System;

namespace SAT.Api.TabelasUteis
{
    /// <summary>
    /// Declared without an access modifier, so only code in the same assembly can reach it.
    /// </summary>
    class SATCodigosDeErro
    {
        private String CodigoErro { get; set; }
        private String DescricaoErro { get; set; }

        /// <summary>
        /// Most messages start with "Rejeição:", and 1005 and 1601–1604 start with "Alerta:". Codes
        /// 1084, 1085 and 1218 have no prefix, so a caller that sorts severity by prefix must
        /// handle those three separately. Texts containing "(N)" return that placeholder as
        /// written, because nothing here inserts the item number.
        /// </summary>
        public static String getDescricaoErro(String CodigoErro)
        {
            // Cases are not in numeric order, and C# rejects a repeated case label at compile
            // time, so search the whole list before adding a code. Different codes can share the
            // same text: 1224 and 1454 return the same message, as do 1457 and 1510, so a message
            // cannot be turned back into one code.
            switch (CodigoErro)
            {
                // 1004 rejects a layout version outside the validity table, while 1005 only warns
                // that a valid version is not the newest one.
                case "1004":
                    return "Rejeição: Versão do leiaute do arquivo de entrada do SAT não é válida de acordo com a Tabela de Vigência de Leiaute disponível nos parâmetros de gestão.";
                case "1005":
                    return "Alerta: Versão do leiaute do arquivo de entrada do SAT não é a mais atual de acordo com a Tabela de Vigência de Leiaute disponível nos parâmetros de gestão.";
                // This run of cases, up to 1230, checks the issuer header: state code, model 59,
                // device clock, software-house CNPJ, application signature, issuer CNPJ,
                // authorisation and state registration (IE).
                case "1226":
                    return "Rejeição: Código da UF do Emitente diverge da UF receptora";
                case "1450":
                    return "Rejeição: Código de modelo de documento fiscal diferente de 59";
                case "1258":
                    return "Rejeição: Data/hora inválida. Problemas com o relógio interno do SAT-CF-e";
                case "1224":
                    return "Rejeição: CNPJ da Software House inválido";
                case "1455":
                    return "Rejeição: Assinatura do Aplicativo Comercial não é válida.";
                case "1207":
                    return "Rejeição: CNPJ do emitente inválido";
                case "1203":
                    return "Rejeição: Emitente não autorizado para uso do SAT.";
                case "1229":
                    return "Rejeição: IE do emitente não informada";
                case "1230":
                    return "Rejeição: IE do emitente diferente da IE do contribuinte autorizado para uso do SAT";
                // 1457 and 1507 cover ISSQN at document level (operation nature and apportionment
                // indicator). Item-level ISSQN checks follow later, from 1501.
                case "1457":
                    return "Rejeição: Código de Natureza da Operação para ISSQN inválido";
                case "1507":
                    return "Rejeição: Indicador de rateio para ISSQN inválido";
                // 1235 and 1237 validate the recipient, identified by CNPJ or by CPF respectively.
                case "1235":
                    return "Rejeição: CNPJ do destinatário inválido";
                case "1237":
                    return "Rejeição: CPF do destinatário inválido";
                // From here to 1228 the codes check per-item fields: sequential item numbers,
                // product code, GTIN, description, CFOP, unit, quantity, unit price, calculation
                // rule, discount, other charges and the item's share of a subtotal discount or
                // surcharge.
                case "1019":
                    return "Rejeição: numeração dos itens não é sequencial crescente";
                case "1459":
                    return "Rejeição: Código do produto ou serviço em branco";
                case "1460":
                    return "Rejeição: GTIN do item (N) inválido";
                case "1461":
                    return "Rejeição: Descrição do produto ou serviço em branco";
                case "1462":
                    return "Rejeição: CFOP não é de Operação de saída prevista para CF - e - SAT";
                case "1463":
                    return "Rejeição: Unidade Comercia do produto ou serviço em branco";
                case "1464":
                    return "Rejeição: Quantidade Comercial do item(N) inválido.";
                case "1465":
                    return "Rejeição: Valor Unitário do item (N) inválido.";
                case "1467":
                    return "Rejeição: Regra de cálculo do Item (N) inválido(diferente de \"A\" e \"T\")";
                case "1468":
                    return "Rejeição: Valor do Desconto do item(N) inválido.";
                case "1469":
                    return "Rejeição: Valor de outras despesas acessórias do item(N) inválido.";
                case "1220":
                    return "Rejeição: Valor do rateio do desconto sobre subtotal do item(N) inválido";
                case "1228":
                    return "Rejeição: Valor do rateio do acréscimo sobre subtotal do item (N) inválido";
                // 1751 and 1752 check the product code against the ANP standard.
                case "1751":
                    return "Rejeição: não informado código do produto.";
                case "1752":
                    return "Rejeição: código de produto informado fora do padrão ANP.";
                // 1534 and 1533 reject negative approximate-tax values at item level and at
                // document level, and 1535 rejects the card credenciadora code.
                case "1534":
                    return "Rejeição: Valor aproximado dos tributos do produto negativo.";
                case "1535":
                    return "Rejeição: código da credenciadora de cartão de débito ou crédito inválido";
                case "1533":
                    return "Rejeição: Valor aproximado dos tributos do CF - e_SAT negativo.";
                // ICMS item checks: origin 0–8, the CST groups 00/20/90 and 40/41/60, the Simples
                // Nacional situations 102/300/400/500 and 900, and a non-negative effective rate.
                case "1471":
                    return "Rejeição:Origem da mercadoria do Item(N) inválido(diferente de 0, 1, 2, 3, 4, 5, 6, 7, 8)";
                case "1472":
                    return "Rejeição:CST do Item (N) inválido (diferente de 00, 20, 90)";
                case "1473":
                    return "Rejeição: Alíquota efetiva do ICMS do item(N) não é maior ou igual a zero.";
                case "1475":
                    return "Rejeição:CST do Item (N) inválido (diferente de 40 e 41 e 60)";
                case "1476":
                    return "Rejeição:Código de situação da operação - Simples Nacional - do Item(N) inválido(diferente de 102, 300, 400 e 500)";
                case "1477":
                    return "Rejeição:Código de situação da operação - Simples Nacional - do Item(N) inválido(diferente de 900)";
                // 1601–1604 are alerts, not rejections: the tax regime code does not fit the ICMS
                // group sent (ICMS00, ICMS40, ICMSSN102 or ICMSSN900).
                case "1601":
                    return "Alerta: Código de regime tributário é incompatível com o grupo de ICMS00.";
                case "1602":
                    return "Alerta: Código de regime tributário é incompatível com o grupo de ICMS40";
                case "1603":
                    return "Alerta: Código de regime tributário é incompatível com o grupo de ICMSSN102.";
                case "1604":
                    return "Alerta: Código de regime tributário é incompatível com o grupo de ICMSSN900.";
                // PIS item checks, grouped by CST: 01/02/05 with base and rate, 03 with quantity
                // sold and a per-unit rate in reais, then 04/06/07/08/09, 49 and 99.
                case "1478":
                    return "Rejeição: Código de Situação Tributária do PIS Inválido (diferente de 01, 02 e 05)";
                case "1479":
                    return "Rejeição: Base de cálculo do PIS do item(N) inválido";
                case "1480":
                    return "Rejeição: Alíquota do PIS do item (N) não é maior ou igual a zero.";
                case "1482":
                    return "Rejeição: Código de Situação Tributária do PIS Inválido (diferente de 03)";
                case "1483":
                    return "Rejeição: Qtde Vendida do item (N) não é maior ou igual a zero.";
                case "1484":
                    return "Rejeição: Alíquota do PIS em R$ do item(N) não é maior ou igual a zero.";
                case "1486":
                    return "Rejeição: Código de Situação Tributária do PIS Inválido (diferente de 04, 06, 07, 08 e 09)";
                case "1487":
                    return "Rejeição: Código de Situação Tributária do PIS inválido (diferente de 49)";
                case "1488":
                    return "Rejeição: Código de Situação Tributária do PIS Inválido (diferente de 99)";
                // The COFINS block repeats the PIS block twelve codes higher (1478→1490,
                // 1482→1494, 1486→1498). Code 1495, which would match 1483, has no case, so it
                // reaches default and returns an empty string.
                case "1490":
                    return "Rejeição: Código de Situação Tributária da COFINS Inválido (diferente de 01, 02 e 05)";
                case "1491":
                    return "Rejeição: Base de cálculo do COFINS do item(N) inválido";
                case "1492":
                    return "Rejeição: Alíquota da COFINS do item(N) não é maior ou igual a zero.";
                case "1494":
                    return "Rejeição: Código de Situação Tributária da COFINS Inválido (diferente de 03)";
                case "1496":
                    return "Rejeição: Alíquota da COFINS em R$ do item(N) não é maior ou igual a zero.";
                case "1498":
                    return "Rejeição: Código de Situação Tributária da COFINS Inválido (diferente de 04, 06, 07, 08 e 09)";
                case "1499":
                    return "Rejeição: Código de Situação Tributária da COFINS Inválido (diferente de 49)";
                case "1500":
                    return "Rejeição: Código de Situação Tributária da COFINS Inválido (diferente de 99)";
                // Item-level ISSQN checks: municipal registration, deductions, an effective rate
                // between 2% and 5%, the municipality code check digit, the municipal tax code,
                // operation nature, and an incentive indicator of 1 or 2.
                case "1501":
                    return "Rejeição: Operação com tributação de ISSQN sem informar a Inscrição Municipal";
                case "1503":
                    return "Rejeição: Valor das deduções para o ISSQN do item(N) não é maior ou igual a zero.";
                case "1505":
                    return "Rejeição: Alíquota efetiva do ISSQN do item(N) não é maior ou igual a 2,00(2 %) e menor ou igual a 5,00(5 %).";
                case "1287":
                    return "Rejeição: Código Município do FG - ISSQN: dígito inválido. Exceto os códigos descritos no Anexo 2 que apresentam dígito inválido.";
                case "1509":
                    return "Rejeição:Código municipal de Tributação do ISSQN do Item(N) em branco.";
                case "1510":
                    return "Rejeição: Código de Natureza da Operação para ISSQN inválido";
                case "1511":
                    return "Rejeição: Indicador de Incentivo Fiscal do ISSQN do item(N) inválido(diferente de 1 e 2)";
                // 1527 and 1528 reject a payment entry's method code or value. 1408 and 1409
                // compare the document total with the sum of the payments and with the configured
                // maximum.
                case "1527":
                    return "Rejeição: Código do Meio de Pagamento inválido";
                case "1528":
                    return "Rejeição: Valor do Meio de Pagamento inválido.";
                case "1408":
                    return "Rejeição: Valor total do CF-e-SAT maior que o somatório dos valores de Meio de Pagamento empregados em seu pagamento.";
                case "1409":
                    return "Rejeição: Valor total do CF-e-SAT supera o máximo permitido no arquivo de Parametrização de Uso";
                // 1073 and 1074 require the discount and the surcharge on the total to be zero or
                // more.
                case "1073":
                    return "Rejeição: Valor de Desconto sobre total não é maior ou igual a zero.";
                case "1074":
                    return "Rejeição: Valor de Acréscimo sobre total não é maior ou igual a zero.";
                // 1084 and 1085 concern the certificate format and the commercial application
                // signature registered in the SAT.
                case "1084":
                    return "Formatação do Certificado não é válido.";
                case "1085":
                    return "Assinatura do Aplicativo Comercial não confere com o registro do SAT.";
                // 1998 covers inputs that would produce negative values, and 1999 is the catch-all
                // for an unidentified error.
                case "1998":
                    return "Rejeição: Não é possível gerar o cupom com os dados de entrada informados, pois resultam valores negativos.";
                case "1999":
                    return "Rejeição: Erro não identificado";
                // Cancellation codes: an invalid access key, a sale issued more than 30 minutes
                // before the cancellation (1412 and 1210), and a key already cancelled (1218).
                case "1270":
                    return "Rejeição: Chave de acesso do CFe a ser cancelado inválido";
                case "1412":
                    return "Rejeição: CFe de cancelamento não corresponde a um CFe emitido nos 30 minutos anteriores ao pedido de cancelamento";
                case "1210":
                    return "Rejeição: Intervalo de tempo entre a emissão do CF-e a ser cancelado e a emissão do respectivo CF-e de cancelamento é maior que 30(trinta) minutos.";
                case "1218":
                    return "Chave de acesso do CF-e-SAT já consta como cancelado";
                case "1454":
                    return "Rejeição: CNPJ da Software House inválido";
                // Any code not listed, null included, returns an empty string rather than null, so
                // the result can be concatenated directly. String.IsNullOrEmpty detects an unknown
                // code.
                default:
                    return "";
            }
        }
    }
}
