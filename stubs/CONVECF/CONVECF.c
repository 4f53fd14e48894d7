/* Stand-in for the Sweda fiscal printer library CONVECF.DLL (Mono loads it as libCONVECF.so), as
 * the Sweda driver (033 Fiscal/Sweda) calls it for a coupon, reports and status. The coupon state
 * and the printed lines come from ../EcfEstado (written to $ECF_STANDIN_ARQUIVO;
 * ECF_STANDIN_DESLIGADA=1 turns the printer off). Return codes as the driver's ProcessarRetorno
 * reads them: 1 done, 0 printer off, -27 refused with the reason as ST3 of ECF_RetornoImpressoraMFD.
 * The counters, dates, user and printer data, rates and totals answer from the same state in the
 * layouts the driver cuts, the last reduction's data (DadosReducaoZ) from its ultima_z; reports and
 * non-fiscal receipts open, print and close against it; readings sent to the computer go to
 * retorno.txt in the folder ECF_Registry_Path names, downloads to the file the driver names. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include "../EcfEstado/ecf_estado.h"

static int st3;

static int retorno(int r)
{
    static const int st3_de[] = { [ECF_OK] = 0, [ECF_CUPOM_ABERTO] = 7, [ECF_CUPOM_FECHADO] = 8, [ECF_SEM_ITEM] = 17,
        [ECF_NAO_TOTALIZADO] = 23, [ECF_TOTALIZADO] = 18, [ECF_PAGAMENTO_FALTA] = 18, [ECF_ITEM_INVALIDO] = 18,
        [ECF_RELATORIO_FECHADO] = 18, [ECF_DOCUMENTO_ABERTO] = 9, [ECF_NADA_A_CANCELAR] = 27 };
    if (r == ECF_DESLIGADA) { st3 = 13; return 0; }
    st3 = st3_de[r];
    return r == ECF_OK ? 1 : -27;
}
static int ligada(void) { return retorno(ecf_ligada() ? ECF_OK : ECF_DESLIGADA); }
/* answers into the driver's preset buffer: a number of so many digits, a text filling the buffer with
 * blanks (the driver reads the whole buffer back), a flag "1" or "0" */
static int numero(char *b, long long valor, int digitos) { ecf_numero(b, valor, digitos); return ligada(); }
static int copia(char *b, const char *texto)
{
    char t[1024];
    snprintf(t, sizeof t, "%-*s", (int)strlen(b), texto);
    ecf_copiar(b, t);
    return ligada();
}
static int sinal(char *b, int valor) { return copia(b, valor ? "1" : "0"); }
static char descricao[256];
/* the printer and its user */
static const char serie[] = "SW000000000000000001", marca[] = "SWEDA", modelo[] = "IF ST200", tipo_ecf[] = "ECF-IF", versao[] = "010000";
enum { CAIXA = 1, USUARIO = 1 };

int ECF_AbreCupom(const char *cpf) { return retorno(ecf_abrir_cupom(cpf)); }
int ECF_AbreCupomMFD(const char *cpf, const char *nome, const char *end) { return retorno(ecf_abrir_cupom(cpf)); }
int ECF_AumentaDescricaoItem(const char *texto)
{
    strncpy(descricao, texto ? texto : "", sizeof descricao - 1);
    return ligada();
}
int ECF_VendeItem(const char *codigo, const char *descr, const char *aliquota, const char *tipoQtde, const char *qtde,
                  int casas, const char *preco, const char *tipoDesconto, const char *desconto)
{
    int r = ecf_vender(codigo, *descricao ? descricao : descr, aliquota, ecf_valor(qtde, *tipoQtde == 'I' ? 0 : 3), ecf_valor(preco, casas));
    descricao[0] = 0;
    return retorno(r);
}
int ECF_CancelaItemAnterior(void) { return retorno(ecf_cancelar_item(0)); }
int ECF_CancelaItemGenerico(const char *item) { return retorno(ecf_cancelar_item(atoi(item))); }
int ECF_IniciaFechamentoCupomMFD(const char *ad, const char *tipo, const char *acrescimo, const char *desconto)
{
    long long a = ecf_valor(acrescimo, 2), d = ecf_valor(desconto, 2);
    if (*ad == 'A') d = 0;
    if (*ad == 'D') a = 0;
    return retorno(ecf_totalizar(d, a));
}
int ECF_EfetuaFormaPagamento(const char *forma, const char *valor) { return retorno(ecf_pagar(forma, ecf_valor(valor, 2))); }
int ECF_TerminaFechamentoCupom(const char *mensagem) { return retorno(ecf_fechar(mensagem)); }
int ECF_FechaCupom(const char *forma, const char *ad, const char *tipo, const char *valorAd, const char *pago, const char *mensagem)
{
    int r = ecf_totalizar(*ad == 'D' ? ecf_valor(valorAd, 2) : 0, *ad == 'A' ? ecf_valor(valorAd, 2) : 0);
    if (r == ECF_OK) r = ecf_pagar(forma, ecf_valor(pago, 2));
    if (r == ECF_OK) r = ecf_fechar(mensagem);
    return retorno(r);
}
int ECF_CancelaCupom(void) { return retorno(ecf_cancelar()); }
int ECF_AbreRelatorioGerencialMFD(const char *indice) { return retorno(ecf_abrir_relatorio(indice)); }
int ECF_RelatorioGerencial(const char *texto) { return retorno(ecf_linha_relatorio(texto)); }
int ECF_UsaRelatorioGerencialMFD(const char *texto) { return retorno(ecf_linha_relatorio(texto)); }
int ECF_FechaRelatorioGerencial(void) { return retorno(ecf_fechar_relatorio()); }
int ECF_AbreComprovanteNaoFiscalVinculadoMFD(const char *forma, const char *valor, const char *coo, const char *cgc, const char *nome, const char *end)
{
    return retorno(ecf_abrir_vinculado(forma, ecf_valor(valor, 2)));
}
int ECF_FechaComprovanteNaoFiscalVinculado(void) { return retorno(ecf_fechar_vinculado()); }
int ECF_Sangria(const char *valor) { return retorno(ecf_movimento("SANGRIA", "Dinheiro", ecf_valor(valor, 2))); }
int ECF_Suprimento(const char *valor, const char *forma) { return retorno(ecf_movimento("SUPRIMENTO", forma, ecf_valor(valor, 2))); }
int ECF_LeituraX(void) { return retorno(ecf_leitura_x(NULL)); }
static char data_z[7], hora_z[7]; /* ddMMyy and hhmmss of the last Z */
static int reducao_z(void)
{
    int r = ecf_reducao_z();
    if (r == ECF_OK) { ecf_agora(memset(data_z, ' ', 6), "%d%m%y"); ecf_agora(memset(hora_z, ' ', 6), "%H%M%S"); }
    return retorno(r);
}
int ECF_ReducaoZ(const char *data, const char *hora) { return reducao_z(); }
/* the day's closing, the driver's Redução Z */
int ECF_FechamentoDoDia(void) { return reducao_z(); }
int ECF_AcionaGaveta(void) { return retorno(ecf_gaveta()); }
int ECF_AtivaDesativaCorteProximoMFD(void) { if (ecf_ligada()) ecf_registrar("CORTE"); return ligada(); }
int ECF_NumeroCupom(char *b) { return numero(b, ecf.coo, 6); }
int ECF_ContadorCupomFiscalMFD(char *b) { return numero(b, ecf.ccf, 6); }
int ECF_DataHoraImpressora(char *data, char *hora) { ecf_agora(data, "%d%m%y"); ecf_agora(hora, "%H%M%S"); return ligada(); }
int ECF_DataMovimento(char *data) { ecf_agora(data, "%d%m%y"); return ligada(); }
int ECF_RetornoImpressoraMFD(int *ack, int *st1, int *st2, int *s3)
{
    *ack = 6; *st1 = 0; *st2 = 0; *s3 = st3;
    return ecf_ligada() ? 1 : 0;
}

/* ---- the last reduction (EcfEstado's ultima_z; zeros before the first Z) ---- */
static char *centavos(char *b, long long milesimos, int digitos)
{
    snprintf(b, 40, "%0*lld", digitos, milesimos / 10);
    return b;
}

int ECF_NumeroReducoes(char *b) { return numero(b, ecf.crz, 4); }
int ECF_NumeroIntervencoes(char *b) { return numero(b, ecf.cro, 4); }
int ECF_GrandeTotal(char *b) { return numero(b, ecf.grande_total / 10, 18); }
int ECF_DataHoraReducao(char *data, char *hora)
{
    ecf_copiar(data, *data_z ? data_z : "000000");
    ecf_copiar(hora, *hora_z ? hora_z : "000000");
    return ligada();
}
int ECF_DataMovimentoUltimaReducaoMFD(char *b)
{
    char d[8] = "000000";
    if (*ecf.ultima_z.data) snprintf(d, sizeof d, "%.2s%.2s%.2s", ecf.ultima_z.data + 6, ecf.ultima_z.data + 4, ecf.ultima_z.data + 2);
    ecf_copiar(b, d);
    return ligada();
}
/* comma-separated fields, amounts in centavos: 16 the totals of the rates in 16-digit blocks, in
 * the order of their 4-digit codes in 35 (the table's, then any other rate sold, ended by 0000);
 * 17 to 22 I, N, F, IS, NS, FS; 23 to 28 discounts ICMS/ISSQN, surcharges ICMS/ISSQN,
 * cancellations ICMS/ISSQN; 0 where the driver reads nothing */
int ECF_DadosUltimaReducaoMFD(char *b)
{
    EcfTotais *z = &ecf.ultima_z;
    char codigos[20][5], valores[20 * 16 + 1] = "", lista[20 * 4 + 5] = "", t[1300] = "", n[40];
    long long totais[20] = {0};
    int k = 0;
    for (const char *p = ecf_aliquotas; *p; p += p[4] ? 5 : 4) snprintf(codigos[k++], 5, "%.4s", p);
    for (int a = 0; a < z->aliquotas; a++) {
        char codigo[5];
        int i = 0;
        ecf_aliquota(z->aliquota[a], codigo);
        while (i < k && strcmp(codigos[i], codigo)) i++;
        if (i == k) { if (k == 20) continue; strcpy(codigos[k++], codigo); }
        totais[i] += z->tributado[a];
    }
    for (int i = 0; i < k; i++) {
        strcat(valores, centavos(n, totais[i], 16));
        snprintf(n, sizeof n, "%-4s", codigos[i]);
        strcat(lista, n);
    }
    strcat(lista, "0000");
    const long long fixos[] = { z->isento, z->nao_tributado, z->substituicao, 0, 0, 0, z->desconto, 0, z->acrescimo, 0, z->cancelado, 0 };
    for (int campo = 0; campo <= 35; campo++) {
        if (campo) strcat(t, ",");
        if (campo == 16) strcat(t, valores);
        else if (campo >= 17 && campo <= 28) strcat(t, centavos(n, fixos[campo - 17], 14));
        else if (campo == 35) strcat(t, lista);
        else strcat(t, "0");
    }
    ecf_copiar(b, t);
    return ligada();
}
/* the data of reduction crz, as far as the printer keeps it (the last one): comma-separated, 39 the
 * non-fiscal operations and 40 the day's gross sales, in centavos; 0 where the driver reads nothing
 * (41 too, which keeps 40 apart from the rest of the caller's buffer) */
int ECF_DadosReducaoMFD(const char *crz, char *b)
{
    char t[400] = "", n[40];
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    if (atoi(crz ? crz : "") != ecf.ultima_z.crz) return -2;
    for (int campo = 0; campo <= 41; campo++) {
        if (campo) strcat(t, ",");
        if (campo == 39) strcat(t, centavos(n, ecf.ultima_z.nao_fiscal, 14));
        else if (campo == 40) strcat(t, centavos(n, ecf.ultima_z.venda_bruta, 14));
        else strcat(t, "0");
    }
    ecf_copiar(b, t);
    return 1;
}

/* ---- the port and the library's own settings (its registry: nothing the printer does) ---- */
int ECF_AbrePortaSerial(void) { return ligada(); }
int ECF_FechaPortaSerial(void) { return 1; }
static char pasta[1024] = "."; /* where readings sent to the computer go, as retorno.txt */
int ECF_Registry_Path(const char *caminho) { snprintf(pasta, sizeof pasta, "%s", caminho); return 1; }
static const char *retorno_txt(void)
{
    static char n[1100];
    snprintf(n, sizeof n, "%s/retorno.txt", pasta);
    return n;
}
int ECF_Registry_AplMensagem1(const char *mensagem) { return 1; }
int ECF_Registry_AplMensagem2(const char *mensagem) { return 1; }
int ECF_LigaDesligaJanelas(const char *janelas, const char *resto) { return 1; }
/* the stand-in makes no reduction Z by itself, whatever the setting */
int ECF_CfgRedZAutomatico(const char *automatico) { return ligada(); }

/* ---- the day and the documents open ---- */
/* the day is open from its first document on until its Z; it never runs past its date, so no Z is pending */
int ECF_VerificaDiaAberto(char *b) { return sinal(b, ecf.coo != ecf.ultima_z.coo); }
int ECF_VerificaZPendente(char *b) { return sinal(b, 0); }
int ECF_ReducoesRestantesMFD(char *b) { return numero(b, 9999 - ecf.crz, 4); }
/* the day opened by its X reading, with a supply when valor is given */
int ECF_AberturaDoDia(const char *valor, const char *forma)
{
    long long v = ecf_valor(valor, 2);
    int r = ecf_leitura_x(NULL);
    if (r == ECF_OK && v) r = ecf_movimento("SUPRIMENTO", forma, v);
    return retorno(r);
}
int ECF_StatusCupomFiscal(char *b) { return sinal(b, ecf.cupom_aberto); }
int ECF_StatusRelatorioGerencial(char *b) { return sinal(b, ecf.relatorio_aberto); }
int ECF_StatusComprovanteNaoFiscalVinculado(char *b) { return sinal(b, ecf.vinculado_aberto); }
/* "0": item amounts are rounded (as ecf_vender does), not truncated */
int ECF_VerificaTruncamento(char *b) { return sinal(b, 0); }

/* ---- items, rates ---- */
int ECF_UltimoItemVendido(char *b) { return numero(b, ecf.itens, 4); }
/* a surcharge (A) or discount (D) in centavos on an item of the open coupon; the driver signs a discount's amount */
int ECF_AcrescimoDescontoItemMFD(const char *item, const char *ad, const char *tipo, const char *valor)
{
    long long v = llabs(ecf_valor(valor, 2));
    return retorno(ecf_ajustar_item(atoi(item), *ad == 'D' ? -v : v));
}
int ECF_RetornoAliquotas(char *b) { return copia(b, ecf_aliquotas); }
int ECF_ProgramaAliquota(const char *aliquota, int vinculo) { return retorno(ecf_programar_aliquota(aliquota, vinculo)); }

/* ---- management reports and non-fiscal receipts ---- */
int ECF_AbreRelatorioGerencial(void) { return retorno(ecf_abrir_relatorio("01")); }
int ECF_EnviarTextoCNF(const char *texto) { return retorno(ecf_linha_relatorio(texto)); }
int ECF_NomeiaRelatorioGerencialMFD(const char *indice, const char *nome) { return retorno(ecf_nomear(ecf.relatorio, atoi(indice), nome)); }
/* the 31 reports in records of 21 characters: how many times each was opened in 4 digits, then its name */
int ECF_VerificaRelatorioGerencialMFD(char *b)
{
    char t[31 * 21 + 1], *p = t;
    for (int i = 1; i < ECF_NOMES; i++) p += sprintf(p, "%04d%-17.17s", ecf.cer[i] % 10000, ecf.relatorio[i]);
    return copia(b, t);
}
int ECF_NomeiaTotalizadorNaoSujeitoIcms(int indice, const char *nome) { return retorno(ecf_nomear(ecf.totalizador, indice, nome)); }
int ECF_AbreRecebimentoNaoFiscalMFD(const char *cpf, const char *nome, const char *end) { return retorno(ecf_abrir_comprovante()); }
int ECF_EfetuaRecebimentoNaoFiscalMFD(const char *indice, const char *valor) { return retorno(ecf_receber(indice, ecf_valor(valor, 2))); }
int ECF_EfetuaFormaPagamentoNaoFiscal(const char *forma, const char *valor, const char *texto) { return retorno(ecf_pagar(forma, ecf_valor(valor, 2))); }
int ECF_FechaRecebimentoNaoFiscalMFD(const char *mensagem) { return retorno(ecf_fechar_comprovante(0)); }

/* ---- counters and data ---- */
int ECF_ContadorComprovantesCreditoMFD(char *b) { return numero(b, ecf.cdc, 4); }
int ECF_ContadorRelatoriosGerenciaisMFD(char *b) { return numero(b, ecf.grg, 6); }
int ECF_NumeroOperacoesNaoFiscais(char *b) { return numero(b, ecf.gnf, 6); }
int ECF_NumeroCaixa(char *b) { return numero(b, CAIXA, 4); }
int ECF_NumeroSubstituicoesProprietario(char *b) { return numero(b, USUARIO, 4); }
int ECF_VendaBruta(char *b) { return numero(b, ecf.venda_bruta_dia / 10, 18); }
int ECF_CNPJMFD(char *b) { return copia(b, ecf_cnpj); }
int ECF_InscricaoEstadualMFD(char *b) { return copia(b, ecf_ie); }
int ECF_NumeroSerieMFD(char *b) { return copia(b, serie); }
int ECF_VersaoFirmwareMFD(char *b) { return copia(b, versao); }
int ECF_MarcaModeloTipoImpressoraMFD(char *m, char *o, char *t) { copia(m, marca); copia(o, modelo); return copia(t, tipo_ecf); }
/* the last document was printed as of the printer's clock, ddMMyy and hhmmss */
int ECF_DataHoraUltimoDocumentoMFD(char *b) { ecf_agora(b, "%d%m%y%H%M%S"); return ligada(); }
/* the user and the SB recorded as of the printer's clock; no additional fiscal memory */
int ECF_DataHoraGravacaoUsuarioSWBasicoMFAdicional(char *usuario, char *sb, char *mf)
{
    ecf_agora(usuario, "%d/%m/%Y %H:%M:%S");
    ecf_agora(sb, "%d/%m/%Y %H:%M:%S");
    return copia(mf, " ");
}

/* ---- readings and downloads ---- */
int ECF_LeituraXSerial(void) { return retorno(ecf_leitura_x(retorno_txt())); }
static int memoria_fiscal(const char *inicio, const char *fim)
{
    if (ecf_ligada()) ecf_registrar("MEMORIA FISCAL %s %s", inicio, fim);
    return ligada();
}
int ECF_LeituraMemoriaFiscalDataMFD(const char *inicio, const char *fim, const char *tipo) { return memoria_fiscal(inicio, fim); }
int ECF_LeituraMemoriaFiscalReducaoMFD(const char *inicio, const char *fim, const char *tipo) { return memoria_fiscal(inicio, fim); }
/* a file the driver names, with what the printer holds */
static int baixar(const char *nome, const char *conteudo)
{
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    int r = ecf_escrever(nome, 0, "%s COO=%06d CRZ=%06d GT=%lld", conteudo, ecf.coo, ecf.crz, ecf.grande_total / 10);
    return retorno(r ? ECF_DOCUMENTO_ABERTO : ECF_OK);
}
int ECF_LeituraMemoriaFiscalSerialDataMFD(const char *inicio, const char *fim, const char *tipo) { return baixar(retorno_txt(), "MEMORIA FISCAL"); }
int ECF_LeituraMemoriaFiscalSerialReducaoMFD(const char *inicio, const char *fim, const char *tipo) { return baixar(retorno_txt(), "MEMORIA FISCAL"); }
int ECF_DownloadMF(const char *arquivo) { return baixar(arquivo, "MF"); }
int ECF_DownloadMFD(const char *arquivo, const char *tipo, const char *inicio, const char *fim, const char *usuario) { return baixar(arquivo, "MFD"); }
int ECF_ArquivoSintegra2004MFD(int relatorios, const char *arquivo, const char *mes, const char *ano, const char *mesf, const char *anof,
                               const char *razao, const char *endereco, const char *numero, const char *complemento, const char *bairro,
                               const char *cidade, const char *uf, const char *cep, const char *fone, const char *fax, const char *contato)
{
    return baixar(arquivo, "SINTEGRA");
}
/* the Ato COTEPE records of a period (dates ddMMyyyy) or of a COO range: E01 (the printer, with the
 * command code at 112) and E02 (its user); then, from the fiscal memory (binario given), the last Z's
 * E12 when in the period, or, from the MFD, the E14 of each coupon in it (its date yyyymmdd at 58) */
int ECF_ReproduzirMemoriaFiscalMFD(const char *tipo, const char *inicio, const char *fim, const char *arquivo, const char *binario)
{
    char agora[] = "yyyymmddhhmmss", de[9], ate[9];
    int por_data = strlen(inicio) == 8;
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    ecf_agora(agora, "%Y%m%d%H%M%S");
    snprintf(de, sizeof de, "%.4s%.2s%.2s", inicio + 4, inicio + 2, inicio);
    snprintf(ate, sizeof ate, "%.4s%.2s%.2s", fim + 4, fim + 2, fim);
    if (ecf_escrever(arquivo, 0, "E01%-20s %-7s%-20s%-20s%-10s%s%03d%-14s%-3s", serie, tipo_ecf, marca, modelo, versao, agora, CAIXA, ecf_cnpj, ""))
        return retorno(ECF_DOCUMENTO_ABERTO);
    ecf_escrever(arquivo, 1, "E02%-20s %-20s%-14s%-14s%06d%018lld", serie, modelo, ecf_cnpj, ecf_ie, ecf.cro, ecf.grande_total / 10);
    EcfTotais *z = &ecf.ultima_z;
    if (binario && *binario) {
        if (z->crz && (!por_data || (strcmp(z->data, de) >= 0 && strcmp(z->data, ate) <= 0)))
            ecf_escrever(arquivo, 1, "E12%-20s %-20s%02d%06d%06d%06d%s%014lld", serie, modelo, USUARIO, z->crz, z->coo, z->cro, z->data, z->venda_bruta / 10);
        return retorno(ECF_OK);
    }
    for (int k = 0; k < ecf.cupons; k++) {
        EcfCupom *c = &ecf.cupom[k];
        if (por_data ? strcmp(c->data, de) >= 0 && strcmp(c->data, ate) <= 0 : c->coo >= atoi(inicio) && c->coo <= atoi(fim))
            ecf_escrever(arquivo, 1, "E14%-20s %-20s%02d%06d%06d%s%014lld", serie, modelo, USUARIO, c->ccf, c->coo, c->data, c->total / 10);
    }
    return retorno(ECF_OK);
}
