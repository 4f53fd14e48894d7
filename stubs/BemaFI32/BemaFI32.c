/* Stand-in for the Bematech fiscal printer library BemaFI32.dll (Mono loads it as libBemaFI32.so),
 * as the BematechFI driver (033 Fiscal/BematechFI) calls it. The coupon state and the printed
 * lines come from ../EcfEstado (written to $ECF_STANDIN_ARQUIVO; ECF_STANDIN_DESLIGADA=1 turns the
 * printer off). Return codes as the driver's TratarRetorno reads them: 1 done, 0 printer off,
 * -27 refused, with the reason as ST3 of Bematech_FI_RetornoImpressoraMFD; ST1 bit 2 answers a
 * status query while a coupon is open. Files a reading writes go to the Path of the
 * [Sistema] section of BemaFI32.ini beside this library. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <libgen.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include "../EcfEstado/ecf_estado.h"

static int st1, st2, st3;
static time_t momento_z;  /* when the last reduction Z was made (0: none yet) */

static int retorno(int r)
{
    static const int st3_de[] = { [ECF_OK] = 0, [ECF_CUPOM_ABERTO] = 7, [ECF_CUPOM_FECHADO] = 8, [ECF_SEM_ITEM] = 17,
        [ECF_NAO_TOTALIZADO] = 23, [ECF_TOTALIZADO] = 18, [ECF_PAGAMENTO_FALTA] = 18, [ECF_ITEM_INVALIDO] = 18,
        [ECF_RELATORIO_FECHADO] = 18, [ECF_DOCUMENTO_ABERTO] = 9, [ECF_NADA_A_CANCELAR] = 27 };
    st1 = st2 = 0;
    if (r == ECF_DESLIGADA) { st3 = 13; return 0; }
    st3 = st3_de[r];
    return r == ECF_OK ? 1 : -27;
}

static int ligada(void) { return retorno(ecf_ligada() ? ECF_OK : ECF_DESLIGADA); }

static void caminho_ini(char *destino, size_t tamanho, const char *arquivo)
{
    Dl_info info;
    char pasta[1024] = ".", ini[1100], linha[1024];
    if (dladdr((void *)caminho_ini, &info) && info.dli_fname) {
        strncpy(pasta, info.dli_fname, sizeof pasta - 1);
        strncpy(pasta, dirname(pasta), sizeof pasta - 1);
    }
    snprintf(destino, tamanho, "%s/%s", pasta, arquivo);
    snprintf(ini, sizeof ini, "%s/BemaFI32.ini", pasta);
    FILE *f = fopen(ini, "r");
    if (!f) return;
    int secao = 0;
    while (fgets(linha, sizeof linha, f)) {
        linha[strcspn(linha, "\r\n")] = 0;
        if (linha[0] == '[') secao = strcasecmp(linha, "[Sistema]") == 0;
        else if (secao && strncasecmp(linha, "Path=", 5) == 0 && linha[5]) {
            for (char *p = linha + 5; *p; p++) if (*p == '\\') *p = '/';
            snprintf(destino, tamanho, "%s/%s", linha + 5, arquivo);
        }
    }
    fclose(f);
}

static void data_hora_em(time_t t, char *data, char *hora, const char *fdata, const char *fhora)
{
    char b[16];
    struct tm *tm = localtime(&t);
    if (data) { strftime(b, sizeof b, fdata, tm); ecf_copiar(data, b); }
    if (hora) { strftime(b, sizeof b, fhora, tm); ecf_copiar(hora, b); }
}

static void data_hora(char *data, char *hora, const char *fdata, const char *fhora) { data_hora_em(time(NULL), data, hora, fdata, fhora); }

/* a value of implied decimals, whatever separators the caller put in (the item price comes
 * as ten times the price with two decimals, "105,00" for 10.50) */
static long long digitos(const char *texto, int casas)
{
    char b[64];
    int n = 0;
    for (; texto && *texto && n < 63; texto++) if (*texto >= '0' && *texto <= '9') b[n++] = *texto;
    b[n] = 0;
    return ecf_valor(b, casas);
}

/* coupon */
int Bematech_FI_AbreCupom(const char *cpf) { return retorno(ecf_abrir_cupom(cpf)); }
int Bematech_FI_AbreCupomMFD(const char *cpf, const char *nome, const char *endereco) { return retorno(ecf_abrir_cupom(cpf)); }
int Bematech_FI_VendeItemDepartamento(const char *codigo, const char *descricao, const char *aliquota, const char *valor,
                                      const char *quantidade, const char *acrescimo, const char *desconto,
                                      const char *departamento, const char *unidade)
{
    return retorno(ecf_vender(codigo, descricao, aliquota, digitos(quantidade, 3), digitos(valor, 3)));
}
int Bematech_FI_CancelaItemGenerico(const char *item) { return retorno(ecf_cancelar_item(atoi(item))); }
int Bematech_FI_CancelaItemAnterior(void) { return retorno(ecf_cancelar_item(0)); }
int Bematech_FI_AcrescimoDescontoItemMFD(const char *item, const char *ad, const char *tipo, const char *valor)
{
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    if (!ecf.cupom_aberto) return retorno(ECF_CUPOM_FECHADO);
    ecf_registrar("ITEM %s %s %s %s", item, *ad == 'A' ? "ACRESCIMO" : "DESCONTO", tipo, valor);
    return retorno(ECF_OK);
}
int Bematech_FI_IniciaFechamentoCupomMFD(const char *ad, const char *tipo, const char *acrescimo, const char *desconto)
{
    long long a = ecf_valor(acrescimo, 2), d = ecf_valor(desconto, 2);
    if (*ad == 'A') d = 0;
    if (*ad == 'D') { d = d ? d : a; a = 0; }
    return retorno(ecf_totalizar(d, a));
}
int Bematech_FI_EfetuaFormaPagamento(const char *forma, const char *valor) { return retorno(ecf_pagar(forma, ecf_valor(valor, 2))); }
int Bematech_FI_TerminaFechamentoCupom(const char *mensagem) { return retorno(ecf_fechar(mensagem)); }
int Bematech_FI_CancelaCupom(void) { return retorno(ecf_cancelar()); }

/* reports and non-fiscal documents */
int Bematech_FI_AbreRelatorioGerencialMFD(const char *indice) { return retorno(ecf_abrir_relatorio(indice)); }
int Bematech_FI_UsaRelatorioGerencialMFD(const char *texto) { return retorno(ecf_linha_relatorio(texto)); }
int Bematech_FI_FechaRelatorioGerencial(void) { return retorno(ecf.vinculado_aberto ? ecf_fechar_vinculado() : ecf_fechar_relatorio()); }
int Bematech_FI_AbreComprovanteNaoFiscalVinculadoMFD(const char *forma, const char *valor, const char *coo, const char *cpf, const char *nome, const char *end)
{
    return retorno(ecf_abrir_vinculado(forma, ecf_valor(valor, 2)));
}
int Bematech_FI_FechaComprovanteNaoFiscalVinculado(void) { return retorno(ecf_fechar_vinculado()); }
int Bematech_FI_AbreRecebimentoNaoFiscalMFD(const char *cpf, const char *nome, const char *end)
{
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    if (ecf.cupom_aberto || ecf.relatorio_aberto || ecf.vinculado_aberto) return retorno(ECF_DOCUMENTO_ABERTO);
    if (ecf.nao_fiscal_aberto) { st3 = 33; return -27; }
    ecf.nao_fiscal_aberto = 1; ecf.coo++; ecf.gnf++;
    ecf_registrar("RECEBIMENTO ABERTO COO=%06d GNF=%06d", ecf.coo, ecf.gnf);
    return retorno(ECF_OK);
}
int Bematech_FI_EfetuaRecebimentoNaoFiscalMFD(const char *indice, const char *valor)
{
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    ecf_registrar("RECEBIMENTO %s %s", indice, valor);
    return retorno(ECF_OK);
}
int Bematech_FI_SubTotalizaRecebimentoMFD(void) { return ligada(); }
int Bematech_FI_TotalizaRecebimentoMFD(void) { return ligada(); }
int Bematech_FI_FechaRecebimentoNaoFiscalMFD(const char *mensagem)
{
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    ecf.nao_fiscal_aberto = 0;
    ecf_registrar("RECEBIMENTO FECHADO %s", mensagem);
    return retorno(ECF_OK);
}
int Bematech_FI_CancelaRecebimentoNaoFiscalMFD(const char *cpf, const char *nome, const char *end)
{
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    ecf.nao_fiscal_aberto = 0;
    ecf_registrar("RECEBIMENTO CANCELADO");
    return retorno(ECF_OK);
}
int Bematech_FI_Sangria(const char *valor) { return retorno(ecf_movimento("SANGRIA", "Dinheiro", ecf_valor(valor, 2))); }
int Bematech_FI_Suprimento(const char *valor, const char *forma) { return retorno(ecf_movimento("SUPRIMENTO", forma, ecf_valor(valor, 2))); }
int Bematech_FI_LeituraX(void) { return retorno(ecf_leitura_x(NULL)); }
int Bematech_FI_LeituraXSerial(void)
{
    char arquivo[1200];
    caminho_ini(arquivo, sizeof arquivo, "retorno.txt");
    return retorno(ecf_leitura_x(arquivo));
}
int Bematech_FI_ReducaoZ(const char *data, const char *hora)
{
    int r = ecf_reducao_z();
    if (r == ECF_OK) momento_z = time(NULL);
    return retorno(r);
}
int Bematech_FI_AcionaGaveta(void) { return retorno(ecf_gaveta()); }
int Bematech_FI_AcionaGuilhotinaMFD(int modo) { if (ecf_ligada()) ecf_registrar("CORTE"); return ligada(); }
int Bematech_FI_ProgramaAliquota(const char *aliquota, int iss)
{
    if (ecf_ligada()) ecf_registrar("ALIQUOTA %s %s", aliquota, iss ? "ISS" : "ICMS");
    return ligada();
}

/* status */
int Bematech_FI_HabilitaDesabilitaRetornoEstendidoMFD(const char *flag) { return 1; }
int Bematech_FI_RetornoImpressoraMFD(int *ack, int *s1, int *s2, int *s3)
{
    *ack = 6; *s1 = st1; *s2 = st2; *s3 = st3;
    return ecf_ligada() ? 1 : 0;
}
int Bematech_FI_VerificaEstadoImpressoraMFD(int *ack, int *s1, int *s2, int *s3)
{
    int r = ligada();
    if (r == 1 && ecf.cupom_aberto) st1 = 2;
    *ack = 6; *s1 = st1; *s2 = st2; *s3 = st3;
    return r;
}
int Bematech_FI_StatusEstendidoMFD(int *status)
{
    *status = ecf.relatorio_aberto ? 4 : ecf.vinculado_aberto ? 2 : ecf.cupom_aberto ? 1 : 0;
    return ligada();
}
int Bematech_FI_VerificaRelatorioGerencialMFD(char *b) { ecf_copiar(b, ""); return ligada(); }
int Bematech_FI_VerificaZPendente(char *b) { ecf_copiar(b, "0"); return ligada(); }
int Bematech_FI_ReducoesRestantesMFD(char *b) { ecf_copiar(b, "9999"); return ligada(); }
/* comma-separated fields as the driver splits them: thirteen it skips, then field 13 of thirty 14-digit
 * totals in cents, the day's sales first and the day's non-fiscal operations in block 28 (block 29,
 * the ISS non-fiscal ones, stays 0: the coupon state keeps no ISS apart) */
int Bematech_FI_VerificaTotalizadoresParciaisMFD(char *b)
{
    char t[700], *p = t;
    for (int i = 0; i < 13; i++) p += sprintf(p, "%014d,", 0);
    p += sprintf(p, "%014lld", ecf.venda_bruta_dia / 10);
    for (int i = 1; i < 30; i++) p += sprintf(p, "%014lld", i == 28 ? ecf.dia.nao_fiscal / 10 : 0);
    ecf_copiar(b, t);
    return ligada();
}

/* counters and data */
int Bematech_FI_NumeroCupom(char *b) { ecf_numero(b, ecf.coo, 6); return ligada(); }
int Bematech_FI_ContadorCupomFiscalMFD(char *b) { ecf_numero(b, ecf.ccf, 6); return ligada(); }
int Bematech_FI_ContadorRelatoriosGerenciaisMFD(char *b) { ecf_numero(b, ecf.grg, 6); return ligada(); }
int Bematech_FI_ContadorComprovantesCreditoMFD(char *b) { ecf_numero(b, ecf.cdc, 4); return ligada(); }
int Bematech_FI_NumeroOperacoesNaoFiscais(char *b) { ecf_numero(b, ecf.gnf, 6); return ligada(); }
int Bematech_FI_NumeroReducoes(char *b) { ecf_numero(b, ecf.crz, 4); return ligada(); }
int Bematech_FI_NumeroSubstituicoesProprietario(char *b) { ecf_numero(b, ecf.cro, 4); return ligada(); }
int Bematech_FI_NumeroCaixa(char *b) { ecf_numero(b, 1, 4); return ligada(); }
int Bematech_FI_NumeroSerieMFD(char *b) { ecf_copiar(b, "BE000000000000000001"); return ligada(); }
int Bematech_FI_SubTotal(char *b) { ecf_numero(b, ecf_subtotal() / 10, 14); return ligada(); }
int Bematech_FI_GrandeTotal(char *b) { ecf_numero(b, ecf.grande_total / 10, 18); return ligada(); }
int Bematech_FI_VendaBruta(char *b) { ecf_numero(b, ecf.venda_bruta_dia / 10, 18); return ligada(); }
/* the grand total at the start and at the end of the last reduction's day */
int Bematech_FI_InicioFimGTsMFD(char *i, char *f)
{
    ecf_numero(i, (ecf.ultima_z.grande_total - ecf.ultima_z.venda_bruta) / 10, 18);
    ecf_numero(f, ecf.ultima_z.grande_total / 10, 18);
    return ligada();
}
int Bematech_FI_DataHoraImpressora(char *d, char *h) { data_hora(d, h, "%d%m%y", "%H%M%S"); return ligada(); }
/* the last Z's date and time; before any Z, the printer's clock */
int Bematech_FI_DataHoraReducao(char *d, char *h) { data_hora_em(momento_z ? momento_z : time(NULL), d, h, "%d%m%y", "%H%M%S"); return ligada(); }
int Bematech_FI_DataMovimento(char *d) { data_hora(d, NULL, "%d%m%y", ""); return ligada(); }
/* ddmmyy of the last Z's movement, "000000" before any Z */
int Bematech_FI_DataMovimentoUltimaReducaoMFD(char *d)
{
    char b[8];
    const char *z = ecf.ultima_z.data;
    if (*z) snprintf(b, sizeof b, "%.2s%.2s%.2s", z + 6, z + 4, z + 2); else strcpy(b, "000000");
    ecf_copiar(d, b);
    return ligada();
}
int Bematech_FI_DataHoraUltimoDocumentoMFD(char *d) { data_hora(d, NULL, "%d%m%y%H%M%S", ""); return ligada(); }
int Bematech_FI_DataHoraGravacaoUsuarioSWBasicoMFAdicional(char *u, char *s, char *m)
{
    data_hora(u, NULL, "%d/%m/%Y %H:%M:%S", ""); data_hora(s, NULL, "%d/%m/%Y %H:%M:%S", ""); ecf_copiar(m, " ");
    return ligada();
}
int Bematech_FI_CGC_IE(char *cgc, char *ie) { ecf_copiar(cgc, "00.000.000/0001-91"); ecf_copiar(ie, "ISENTO"); return ligada(); }
int Bematech_FI_CNPJMFD(char *b) { ecf_copiar(b, "00000000000191"); return ligada(); }
int Bematech_FI_MarcaModeloTipoImpressoraMFD(char *marca, char *modelo, char *tipo)
{
    ecf_copiar(marca, "BEMATECH"); ecf_copiar(modelo, "MP-4000 TH FI"); ecf_copiar(tipo, "ECF-IF");
    return ligada();
}
int Bematech_FI_VersaoFirmwareMFD(char *b) { ecf_copiar(b, "010000"); return ligada(); }
int Bematech_FI_RetornoAliquotas(char *b) { ecf_copiar(b, ecf_aliquotas); return ligada(); }

/* the last Z's taxed sales by 4-digit rate (ecf_aliquota): the programmed table's positions first,
 * then any other rate sold */
static int vendas_por_aliquota(char aliquota[][5], long long total[])
{
    int n = 0;
    for (const char *p = ecf_aliquotas; *p; p += p[4] ? 5 : 4) { snprintf(aliquota[n], 5, "%.4s", p); total[n++] = 0; }
    for (int k = 0; k < ecf.ultima_z.aliquotas; k++) {
        char d[5];
        int j = 0;
        ecf_aliquota(ecf.ultima_z.aliquota[k], d);
        while (j < n && strcmp(aliquota[j], d)) j++;
        if (j == n) { if (n == 16) continue; strcpy(aliquota[n], d); total[n++] = 0; }
        total[j] += ecf.ultima_z.tributado[k];
    }
    return n;
}

/* the last reduction Z (ecf.ultima_z; zeros before any Z), comma-separated: 0 CRO, 1 CRZ, 2 COO,
 * 3 movement ddmmyy, 4 the rates in 4-digit blocks, "0000" on the free positions (at least one), 5
 * their sales in 14-digit cent blocks in the same order, 6 F, 7 I, 8 N, 9 discounts, 10 surcharges,
 * 11 cancellations, 12 gross sales (14-digit cents), 13 grand total (18-digit cents) */
int Bematech_FI_DadosUltimaReducao(char *b)
{
    char aliquota[16][5], t[640], *p = t;
    long long total[16];
    int n = vendas_por_aliquota(aliquota, total), blocos = n < 16 ? 16 : 17;
    EcfTotais *z = &ecf.ultima_z;
    p += sprintf(p, "%04d,%04d,%06d,", z->cro, z->crz, z->coo);
    p += *z->data ? sprintf(p, "%.2s%.2s%.2s,", z->data + 6, z->data + 4, z->data + 2) : sprintf(p, "000000,");
    for (int k = 0; k < blocos; k++) p += sprintf(p, "%s", k < n ? aliquota[k] : "0000");
    *p++ = ',';
    for (int k = 0; k < blocos; k++) p += sprintf(p, "%014lld", k < n ? total[k] / 10 : 0);
    sprintf(p, ",%014lld,%014lld,%014lld,%014lld,%014lld,%014lld,%014lld,%018lld", z->substituicao / 10, z->isento / 10,
            z->nao_tributado / 10, z->desconto / 10, z->acrescimo / 10, z->cancelado / 10, z->venda_bruta / 10, z->grande_total / 10);
    ecf_copiar(b, t);
    return ligada();
}

/* the last reduction Z (ecf.ultima_z), comma-separated: 0 CRZ, 1 CRO, 2 movement ddmmyy, 3 COO, 4-14
 * the other counters (0: the coupon state keeps none for the Z), 15 grand total (18-digit cents), 16
 * gross sales, 17 I, 18 N, 19 F, 20 IS, 21 NS, 22 FS, 23 discounts ICMS, 24 ISSQN, 25 surcharges
 * ICMS, 26 ISSQN, 27 cancellations ICMS, 28 ISSQN (14-digit cents; the state keeps no ISS apart, so
 * the ISS ones are 0), 29 twenty 14-digit non-fiscal totalizers, the Z's non-fiscal operations first */
int Bematech_FI_DadosUltimaReducaoMFD(char *b)
{
    char t[1280], *p = t;
    EcfTotais *z = &ecf.ultima_z;
    p += sprintf(p, "%04d,%04d,", z->crz, z->cro);
    p += *z->data ? sprintf(p, "%.2s%.2s%.2s,", z->data + 6, z->data + 4, z->data + 2) : sprintf(p, "000000,");
    p += sprintf(p, "%06d,", z->coo);
    for (int i = 4; i < 15; i++) p += sprintf(p, "%06d,", 0);
    p += sprintf(p, "%018lld,%014lld,", z->grande_total / 10, z->venda_bruta / 10);
    long long valores[] = { z->isento, z->nao_tributado, z->substituicao, 0, 0, 0, z->desconto, 0, z->acrescimo, 0, z->cancelado, 0 };
    for (int i = 0; i < 12; i++) p += sprintf(p, "%014lld,", valores[i] / 10);
    for (int i = 0; i < 20; i++) p += sprintf(p, "%014lld", i ? 0 : z->nao_fiscal / 10);
    ecf_copiar(b, t);
    return ligada();
}

/* fiscal memory and MFD files: written to the file named, holding what the stand-in printed */
static int arquivo(const char *nome, const char *tipo)
{
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    char n[1024];
    strncpy(n, nome && *nome ? nome : "DOWNLOAD.MFD", sizeof n - 1);
    n[sizeof n - 1] = 0;
    for (char *p = n; *p; p++) if (*p == '\\') *p = '/';
    FILE *f = fopen(n, "w");
    if (!f) return retorno(ECF_DOCUMENTO_ABERTO);
    fprintf(f, "%s COO=%06d CRZ=%06d GT=%lld\r\n", tipo, ecf.coo, ecf.crz, ecf.grande_total / 10);
    fclose(f);
    ecf_registrar("%s %s", tipo, n);
    return retorno(ECF_OK);
}
int Bematech_FI_LeituraMemoriaFiscalDataMFD(const char *i, const char *f, const char *t) { ecf_registrar("MEMORIA FISCAL %s %s", i, f); return ligada(); }
int Bematech_FI_LeituraMemoriaFiscalReducaoMFD(const char *i, const char *f, const char *t) { ecf_registrar("MEMORIA FISCAL %s %s", i, f); return ligada(); }
int Bematech_FI_LeituraMemoriaFiscalSerialDataMFD(const char *i, const char *f, const char *t) { char a[1200]; caminho_ini(a, sizeof a, "retorno.txt"); return arquivo(a, "MEMORIA FISCAL"); }
int Bematech_FI_LeituraMemoriaFiscalSerialReducaoMFD(const char *i, const char *f, const char *t) { char a[1200]; caminho_ini(a, sizeof a, "retorno.txt"); return arquivo(a, "MEMORIA FISCAL"); }
int Bematech_FI_DownloadMFD(const char *nome, const char *tipo, const char *i, const char *f, const char *u) { return arquivo(nome, "MFD"); }
int Bematech_FI_ArquivoMFD(const char *origem, const char *i, const char *f, const char *tipo, const char *u, int geracao,
                           const char *publica, const char *privada, int unico)
{
    char a[1200]; caminho_ini(a, sizeof a, "ARQUIVO_MFD.TXT"); return arquivo(a, "ARQUIVO MFD");
}
int Bematech_FI_EspelhoMFD(const char *nome, const char *i, const char *f, const char *tipo, const char *u, const char *publica, const char *privada)
{
    return arquivo(nome, "ESPELHO MFD");
}
int Bematech_FI_RelatorioSintegraMFD(int relatorios, const char *nome, const char *mes, const char *ano, const char *razao, const char *end,
                                     const char *num, const char *compl, const char *bairro, const char *cidade, const char *cep,
                                     const char *fone, const char *fax, const char *contato)
{
    return arquivo(nome, "SINTEGRA");
}
