/* Stand-in for the Epson printer library InterfaceEpsonNF.dll (Mono loads it as
 * libInterfaceEpsonNF.so). IniciaPorta opens the named port like a device (it must exist: a
 * serial port, e.g. stubs/SerialPortStandIn's pseudo-terminal, or a file); the text, tags and
 * commands the program sends are written to it as given. Returns 1 for success and 0 when the
 * port is not open or the write fails, as the program's TratarRetorno reads them.
 * The EPSON_* functions stand in for the fiscal printer (033 Fiscal/Epson): the coupon state and the
 * printed lines come from ../EcfEstado (written to $ECF_STANDIN_ARQUIVO; ECF_STANDIN_DESLIGADA=1
 * turns the printer off). They answer 0 when done and an error code otherwise, as the Epson
 * driver reads them; EPSON_Obter_Estado_Impressora then gives the status of the last command. The
 * management reports Configurar names are kept in the coupon state, which counts each one opened. */
#include <fcntl.h>
#include <string.h>
#include <unistd.h>
#include <stdio.h>
#include <stdlib.h>
#include <time.h>
#include "../EcfEstado/ecf_estado.h"

static int porta = -1;

static int escrever(const void *dados, size_t tamanho)
{
    if (porta < 0) return 0;
    return write(porta, dados, tamanho) == (ssize_t)tamanho ? 1 : 0;
}

int IniciaPorta(const char *nome)
{
    if (porta >= 0) close(porta);
    porta = open(nome, O_WRONLY | O_NOCTTY | O_APPEND);
    return porta >= 0 ? 1 : 0;
}

int FechaPorta(void)
{
    if (porta >= 0) close(porta);
    porta = -1;
    return 1;
}

int ConfiguraTaxaSerial(const char *taxa) { return porta >= 0 ? 1 : 0; }
int ComandoTX(const char *comando, int tamanho) { return escrever(comando, tamanho); }
int ImprimeTextoTag(const char *texto) { return escrever(texto, strlen(texto)); }
int FormataTX(const char *texto, int letra, int italico, int sublinhado, int expandido, int enfatizado) { return escrever(texto, strlen(texto)); }
int ImprimeCodigoBarrasCODE128(const char *codigo) { return escrever(codigo, strlen(codigo)); }
int ImprimeCodigoQRCODE(int correcao, int modulo, int tipo, int versao, int modo, const char *codigo) { return escrever(codigo, strlen(codigo)); }
int ImprimeBmpEspecial(const char *arquivo, int x, int y, int angulo) { return porta >= 0 ? 1 : 0; }

int AcionaGaveta(void)
{
    static const unsigned char pulso[] = {27, 112, 0, 10, 10};
    return escrever(pulso, sizeof pulso);
}

int Le_Status(void) { return porta >= 0 ? 1 : 0; }
int PrinterReset(void) { return porta >= 0 ? 1 : 0; }
int LeituraStatusEstendido(unsigned char *estado) { return porta >= 0 ? 1 : 0; }
int AjustaLarguraPapel(int largura) { return porta >= 0 ? 1 : 0; }
int HabilitaEsperaImpressao(int espera) { return 1; }
int ConfiguraCodigoBarras(int altura, int largura, int hri, int fonte, int margem) { return porta >= 0 ? 1 : 0; }

/* ---- fiscal printer (EPSON_*) ---- */
static int erro_epson;

static int epson(int r)
{
    static const int codigo[] = { [ECF_OK] = 0, [ECF_DESLIGADA] = 0x0001, [ECF_CUPOM_ABERTO] = 0x0801, [ECF_CUPOM_FECHADO] = 0x0802,
        [ECF_SEM_ITEM] = 0x0803, [ECF_NAO_TOTALIZADO] = 0x0804, [ECF_TOTALIZADO] = 0x0805, [ECF_PAGAMENTO_FALTA] = 0x0806,
        [ECF_ITEM_INVALIDO] = 0x0807, [ECF_RELATORIO_FECHADO] = 0x0808, [ECF_DOCUMENTO_ABERTO] = 0x0809, [ECF_NADA_A_CANCELAR] = 0x080A };
    erro_epson = codigo[r];
    return erro_epson;
}
static int ok(void) { return epson(ecf_ligada() ? ECF_OK : ECF_DESLIGADA); }
static long long casas(const char *valor, int n) { return ecf_valor(valor, n); }

int EPSON_Serial_Abrir_Porta(int velocidade, const char *porta) { return ok(); }
int EPSON_Serial_Fechar_Porta(void) { return 0; }
int EPSON_Fiscal_Abrir_Cupom(const char *cnpj, const char *nome, const char *e1, const char *e2, int posicao) { return epson(ecf_abrir_cupom(cnpj)); }
int EPSON_Fiscal_Vender_Item(const char *codigo, const char *descricao, const char *quantidade, int casas_qtd, const char *unidade,
                             const char *preco, int casas_preco, const char *aliquota, int linhas)
{
    return epson(ecf_vender(codigo, descricao, aliquota, casas(quantidade, casas_qtd), casas(preco, casas_preco)));
}
int EPSON_Fiscal_Cancelar_Item(const char *item) { return epson(ecf_cancelar_item(atoi(item))); }
int EPSON_Fiscal_Cancelar_Ultimo_Item(void) { return epson(ecf_cancelar_item(0)); }
int EPSON_Fiscal_Desconto_Acrescimo_Item(const char *valor, int n, int desconto, int percentual)
{
    if (ecf_ligada()) ecf_registrar("ITEM %s %s", desconto ? "DESCONTO" : "ACRESCIMO", valor);
    return ok();
}
int EPSON_Fiscal_Desconto_Acrescimo_Subtotal(const char *valor, int n, int desconto, int percentual)
{
    if (!ecf_ligada()) return epson(ECF_DESLIGADA);
    long long v = casas(valor, n);
    if (!ecf.totalizado) return epson(ecf_totalizar(desconto ? v : 0, desconto ? 0 : v));
    if (desconto) ecf.desconto += v; else ecf.acrescimo += v;
    return 0;
}
int EPSON_Fiscal_Pagamento(const char *forma, const char *valor, int n, const char *d1, const char *d2)
{
    if (ecf_ligada() && ecf.cupom_aberto && !ecf.totalizado) ecf_totalizar(0, 0);
    return epson(ecf_pagar(forma, casas(valor, n)));
}
int EPSON_Fiscal_Imprimir_MensagemEX(const char *mensagem)
{
    if (!ecf_ligada()) return epson(ECF_DESLIGADA);
    if (!ecf.cupom_aberto) return epson(ECF_CUPOM_FECHADO);
    ecf_registrar("MENSAGEM %s", mensagem);
    return 0;
}
int EPSON_Fiscal_Fechar_Cupom(int cortar, int adicional) { return epson(ecf_fechar(NULL)); }
int EPSON_Fiscal_Cancelar_Cupom(void) { return epson(ecf_cancelar()); }
int EPSON_Fiscal_Obter_SubTotal(char *b) { ecf_numero(b, ecf_subtotal() / 10, 14); return ok(); }

int EPSON_NaoFiscal_Abrir_Relatorio_Gerencial(const char *indice) { return epson(ecf_abrir_relatorio(indice)); }
int EPSON_NaoFiscal_Imprimir_Linha(const char *linha) { return epson(ecf_linha_relatorio(linha)); }
int EPSON_NaoFiscal_Fechar_Relatorio_Gerencial(int cortar) { return epson(ecf_fechar_relatorio()); }
int EPSON_NaoFiscal_Abrir_CCD(const char *forma, const char *valor, int n, const char *parcelas) { return epson(ecf_abrir_vinculado(forma, casas(valor, n))); }
int EPSON_NaoFiscal_Fechar_CCD(int cortar) { return epson(ecf_fechar_vinculado()); }
int EPSON_NaoFiscal_Abrir_Comprovante(const char *c, const char *n, const char *e1, const char *e2, int p) { return epson(ecf_abrir_comprovante()); }
int EPSON_NaoFiscal_Vender_Item(const char *totalizador, const char *valor, int n) { return epson(ecf_receber(totalizador, casas(valor, n))); }
int EPSON_NaoFiscal_Pagamento(const char *forma, const char *valor, int n, const char *l1, const char *l2) { return epson(ecf_pagar(forma, casas(valor, n))); }
int EPSON_NaoFiscal_Fechar_Comprovante(int cortar) { return epson(ecf_fechar_comprovante(0)); }
int EPSON_NaoFiscal_Cancelar_Comprovante(void) { return epson(ecf_fechar_comprovante(1)); }
int EPSON_NaoFiscal_Sangria(const char *valor, int n) { return epson(ecf_movimento("SANGRIA", "Dinheiro", casas(valor, n))); }
int EPSON_NaoFiscal_Fundo_Troco(const char *valor, int n) { return epson(ecf_movimento("SUPRIMENTO", "Dinheiro", casas(valor, n))); }

int EPSON_Impressora_Abrir_Gaveta(void) { return epson(ecf_gaveta()); }
int EPSON_Impressora_Avancar_Papel(int linhas) { return ok(); }
int EPSON_Impressora_Cortar_Papel(void) { if (ecf_ligada()) ecf_registrar("CORTE"); return ok(); }
int EPSON_RelatorioFiscal_LeituraX(void) { return epson(ecf_leitura_x(NULL)); }
int EPSON_RelatorioFiscal_Salvar_LeituraX(const char *arquivo) { return epson(ecf_leitura_x(arquivo)); }
static char emissao_rz[15]; /* DDMMYYYYhhmmss of the last Z */
int EPSON_RelatorioFiscal_RZ(const char *data, const char *hora, int verao, char *mapa)
{
    int r = ecf_reducao_z();
    if (r == ECF_OK) ecf_agora(memset(emissao_rz, ' ', 14), "%d%m%Y%H%M%S");
    return epson(r);
}
int EPSON_RelatorioFiscal_Abrir_Jornada(void) { return ok(); }
int EPSON_RelatorioFiscal_Leitura_MF(const char *i, const char *f, const char *t, char *d, const char *a, const char *r, int n) { if (ecf_ligada()) ecf_registrar("MEMORIA FISCAL %s %s", i, f); return ok(); }
int EPSON_Obter_Dados_MF_MFD(const char *i, const char *f, int tf, int td, int ta, int fo, const char *a) { if (ecf_ligada()) ecf_registrar("MFD %s %s %s", i, f, a); return ok(); }
int EPSON_Config_Aliquota(const char *aliquota, int iss) { if (ecf_ligada()) ecf_registrar("ALIQUOTA %s %s", aliquota, iss ? "ISS" : "ICMS"); return ok(); }
int EPSON_Config_Dados_Sintegra(const char *a, const char *b, const char *c, const char *d, const char *e, const char *f,
                                const char *g, const char *h, const char *i, const char *j, const char *k) { return ok(); }
int EPSON_Config_Relatorio_Gerencial(const char *nome) { return epson(ecf_nomear(ecf.relatorio, 0, nome)); }
int EPSON_Config_Totalizador_NaoFiscal(const char *nome, int indice) { return ok(); }

/* status and data; the fiscal-state map opens with the document open: 00 none, 01 coupon, 02 voucher, 04 report, 05 non-fiscal */
int EPSON_Obter_Estado_Cupom(char *b)
{
    ecf_copiar(b, ecf.cupom_aberto ? "01" : ecf.vinculado_aberto ? "02" : ecf.relatorio_aberto ? "04" : ecf.nao_fiscal_aberto ? "05" : "00");
    return ok();
}
int EPSON_Obter_Estado_Impressora(char *b)
{
    char t[32];
    if (!ecf_ligada()) return 1;
    snprintf(t, sizeof t, "00000000%04X0000%04X", ecf.cupom_aberto ? 1 : 0, erro_epson & 0xFFFF);
    ecf_copiar(b, t);
    return 0;
}
int EPSON_Obter_Tabela_Pagamentos(char *b) { ecf_copiar(b, "01Dinheiro        02Cheque          03Cartao          04Ticket          "); return ok(); }
static const char tabela_aliquotas[] = "01T1800 02T1200 03T0700 ";
int EPSON_Obter_Tabela_Aliquotas(char *b) { ecf_copiar(b, tabela_aliquotas); return ok(); }
/* the first 20 management reports in records of 21 characters: the index in 2 digits, the name in 15
 * and how many times the report was opened in 4 (the driver's 421-character buffer) */
int EPSON_Obter_Tabela_Relatorios_Gerenciais(char *b)
{
    char t[20 * 21 + 1], *p = t;
    for (int i = 1; i <= 20; i++) p += sprintf(p, "%02d%-15.15s%04d", i, ecf.relatorio[i], ecf.cer[i] % 10000);
    ecf_copiar(b, t);
    return ok();
}
/* the counters, six digits each, in the 100 characters the driver cuts at fixed places: COO at 0, CRZ 6,
 * CRO 12, GNF 18, CDC 24, GRG 36, CCF 42, the last coupon's COO at 72; zeros where it reads nothing */
int EPSON_Obter_Contadores(char *b)
{
    const struct { int posicao, valor; } campos[] = { {0, ecf.coo}, {6, ecf.crz}, {12, ecf.cro}, {18, ecf.gnf}, {24, ecf.cdc}, {36, ecf.grg}, {42, ecf.ccf}, {72, ecf.coo} };
    char t[101], n[16];
    memset(t, '0', 100);
    t[100] = 0;
    for (size_t i = 0; i < sizeof campos / sizeof campos[0]; i++) {
        snprintf(n, sizeof n, "%06d", campos[i].valor);
        memcpy(t + campos[i].posicao, n, 6);
    }
    ecf_copiar(b, t);
    return ok();
}
int EPSON_Obter_GT(char *b) { ecf_numero(b, ecf.grande_total / 10, 18); return ok(); }
int EPSON_Obter_Venda_Bruta(char *v, char *g) { ecf_numero(v, ecf.venda_bruta_dia / 10, 14); ecf_numero(g, ecf.grande_total / 10, 18); return ok(); }
int EPSON_Obter_Hora_Relogio(char *b) { ecf_agora(b, "%d%m%Y%H%M%S"); return ok(); }
int EPSON_Obter_Data_Hora_Jornada(char *b) { ecf_agora(b, "%d%m%Y%H%M%S"); return ok(); }
/* these two fill a StringBuilder of 109 and 68 characters; the printer's data: the serial number at 0,
 * the brand at 20, the model at 61, the type at 81 and the SB version at 101 */
int EPSON_Obter_Dados_Impressora(char *b) { snprintf(b, 109, "%-20s%-41s%-20s%-20s%-7s", "EP000000000000000001", "EPSON", "TM-T81 FBIII", "ECF-IF", "1.00.00"); return ok(); }
int EPSON_Obter_Dados_Jornada(char *b)
{
    char t[70];
    memset(t, '0', 68); t[68] = 0;
    t[64] = ecf.cupom_aberto || ecf.ccf ? '1' : '0';
    memcpy(b, t, 69); /* with its terminator: Mono reads the buffer back up to it */
    return ok();
}
/* the table's totalizer ("T1800") of the rate an item was sold under (ecf_aliquota) */
static void tipo_aliquota(const char *nome, char *tipo)
{
    char codigo[5];
    ecf_aliquota(nome, codigo);
    snprintf(tipo, 6, "T%s", codigo);
}
/* an amount in centavos, zero-padded to largura digits */
static void valor(char *t, int posicao, int largura, long long milesimos)
{
    char n[40];
    snprintf(n, sizeof n, "%0*lld", largura, milesimos / 10);
    memcpy(t + posicao, n, largura);
}
/* the last reduction (EcfEstado's ultima_z), 1167 characters at the places the driver reads, amounts
 * in centavos: the Z's DDMMYYYYhhmmss at 0, its COO at 20, CRZ at 26, cancellations ICMS/ISSQN at
 * 104/121, discounts at 155/172, surcharges at 206/223 (17 digits each), the totalizers' 5-character
 * codes from 257 (the rate table's, then any other rate sold, then F, I, N; blank after the last) with
 * their totals in 17-digit slots from 383, the non-fiscal totals in 20 slots of 17 from 817 (the
 * amount in the first 13) and the movement date DDMMYYYY at 1159; zeros elsewhere, and all zeros
 * before the first Z */
int EPSON_Obter_Dados_Ultima_RZ(char *b)
{
    EcfTotais *z = &ecf.ultima_z;
    char t[1168], tipos[24][6], n[16];
    long long totais[24] = {0};
    int k = 0;
    memset(t, '0', 1167); t[1167] = 0;
    memcpy(t, *emissao_rz ? emissao_rz : "00000000000000", 14);
    snprintf(n, sizeof n, "%06d", z->coo); memcpy(t + 20, n, 6);
    snprintf(n, sizeof n, "%06d", z->crz); memcpy(t + 26, n, 6);
    valor(t, 104, 17, z->cancelado); valor(t, 121, 17, 0);
    valor(t, 155, 17, z->desconto); valor(t, 172, 17, 0);
    valor(t, 206, 17, z->acrescimo); valor(t, 223, 17, 0);
    for (const char *p = tabela_aliquotas; *p; p += 8) snprintf(tipos[k++], 6, "%.5s", p + 2);
    for (int a = 0; a < z->aliquotas; a++) {
        char tipo[6];
        int i = 0;
        tipo_aliquota(z->aliquota[a], tipo);
        while (i < k && strcmp(tipos[i], tipo)) i++;
        if (i == k) { if (k == 20) continue; strcpy(tipos[k++], tipo); }
        totais[i] += z->tributado[a];
    }
    strcpy(tipos[k], "F"); totais[k++] = z->substituicao;
    strcpy(tipos[k], "I"); totais[k++] = z->isento;
    strcpy(tipos[k], "N"); totais[k++] = z->nao_tributado;
    memset(t + 257, ' ', 120);
    for (int i = 0; i < k; i++) {
        memcpy(t + 257 + 5 * i, tipos[i], strlen(tipos[i]));
        valor(t, 383 + 17 * i, 17, totais[i]);
    }
    for (int i = 0; i < 20; i++) valor(t, 817 + 17 * i, 13, i ? 0 : z->nao_fiscal);
    if (*z->data) snprintf(n, sizeof n, "%.2s%.2s%.4s", z->data + 6, z->data + 4, z->data);
    else strcpy(n, "00000000");
    memcpy(t + 1159, n, 8);
    ecf_copiar(b, t);
    return ok();
}
int EPSON_Obter_Dados_Usuario(char *b)
{
    char t[40];
    snprintf(t, sizeof t, "%s%s", ecf_cnpj, ecf_ie);
    ecf_copiar(b, t);
    return ok();
}
/* the last document: two characters the driver doesn't read, its date DDMMYYYY and time hhmmss at 2
 * (the printer's clock) and its COO at 16 */
int EPSON_Obter_Informacao_Ultimo_Documento(char *b)
{
    char quando[] = "DDMMYYYYhhmmss", t[32];
    ecf_agora(quando, "%d%m%Y%H%M%S");
    snprintf(t, sizeof t, "00%s%06d", quando, ecf.coo);
    ecf_copiar(b, t);
    return ok();
}
int EPSON_Obter_Numero_ECF_Loja(char *b) { ecf_numero(b, 1, 3); return ok(); }
int EPSON_Obter_Numero_Usuario(char *b) { ecf_numero(b, 1, 2); return ok(); }
int EPSON_Obter_Versao_SWBasicoEX(char *v, char *d, char *data) { ecf_copiar(v, "01.00.00"); ecf_agora(data, "%d%m%y"); return ok(); }
