/* Stand-in for the PG Wi-Fi POS terminal server library (PG_WiFi.dll -> libPG_WiFi.so under Mono).
 * PGW_Init's data folder holds each terminal N of the range:
 *   terminalN.txt  what the customer does on the POS, one line per action, consumed in order: the
 *                  option chosen in a menu (0 = first), the digits typed in PGW_GetData, a key in
 *                  PGW_WaitKey, and the card number presented in a sale. The terminal is connected
 *                  (idle) while this file exists; with it used up, input calls time out.
 *   impressaoN.txt what the POS printer printed (text, receipts, "[QRCODE ...]").
 *   displayN.txt   the last message on the display.
 *   sem_papelN     when present, the printer is out of paper (PGWRET_NOPAPER).
 *   sem_confirmacaoN when present, the host takes no confirmation of a sale (PGWRET_SOCKETERR);
 *                  an undo goes through.
 *   ocupadoN       when present, the terminal is busy with another command: its calls answer PGWRET_BUSY.
 *   hostN.txt      what the host recorded of each sale: CONFIRMADA or DESFEITA, authorization code.
 * EFT: a sale is approved when the card number passes the Luhn check and declined otherwise
 * (PGWRET_CANCEL, message in PGWINF_MSG); an approved one has a host reference (PGWINF_RRN); a
 * cancellation needs the authorization code, host reference and amount of an approved, confirmed
 * sale; the administrative operation prints the day's summary. A sale or
 * cancellation that is not approved reports no total amount (PGWINF_AMNT_TOTAL). PGW_EFT_Confirm
 * confirms (1) or undoes (2) the last transaction. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <pthread.h>
#include "../TefCartao/luhn.h"
#include <sys/stat.h>

#define RET_OK 0
#define RET_INVPARAM -1
#define RET_NOCONN -2
#define RET_BUSY -3
#define RET_TIMEOUT -4
#define RET_CANCEL -5
#define RET_NODATA -6
#define RET_BUFOVRFLW -7
#define RET_SOCKETERR -8
#define RET_WRITEERR -9
#define RET_EFTERR -10
#define RET_NOPAPER -15
#define STAT_IDLE 0
#define STAT_NOCONN 2
#define STAT_NOLISTEN 3
#define MAX_TERM 32
#define MAX_VENDAS 256

typedef struct { char autorizacao[16], rrn[16]; long centavos; int confirmada, cancelada; } venda_t;
typedef struct {
    int operacao, executada, aprovada, venda;
    long centavos;
    char referencia[64], autorizacao_original[32], cartao[32];
    char msg[128], autorizacao[16], stan[16], rrn[16], hora[16], bandeira[24];
    char recibo_cliente[2048], recibo_loja[2048];
} eft_t;

static pthread_mutex_t trava = PTHREAD_MUTEX_INITIALIZER;
static char pasta[1024];
static int terminais = 0, iniciado = 0;
static int opcoes_menu[MAX_TERM];
static eft_t eft[MAX_TERM];
static venda_t vendas[MAX_VENDAS];
static int nvendas = 0;
static long sequencia = 100;

static void caminho(char *destino, size_t tamanho, const char *nome, int idx)
{
    snprintf(destino, tamanho, "%s/%s%d%s", pasta, nome, idx, strncmp(nome, "sem_", 4) == 0 || strcmp(nome, "ocupado") == 0 ? "" : ".txt");
}

static int valido(int idx) { return iniciado && idx >= 0 && idx < terminais; }

static int conectado(int idx)
{
    char arq[1200]; struct stat st;
    caminho(arq, sizeof arq, "terminal", idx);
    return stat(arq, &st) == 0;
}

/* Takes the customer's next action off the terminal's script; 0 when there is none left. */
static int proxima_acao(int idx, char *destino, size_t tamanho)
{
    char arq[1200]; caminho(arq, sizeof arq, "terminal", idx);
    FILE *f = fopen(arq, "r");
    if (!f) return 0;
    char *resto = NULL; size_t nresto = 0; char linha[512]; int achou = 0;
    FILE *saida = open_memstream(&resto, &nresto);
    while (fgets(linha, sizeof linha, f)) {
        if (!achou) {
            linha[strcspn(linha, "\r\n")] = 0;
            snprintf(destino, tamanho, "%s", linha);
            achou = 1;
        } else fputs(linha, saida);
    }
    fclose(f); fclose(saida);
    if (achou) { f = fopen(arq, "w"); if (f) { fputs(resto, f); fclose(f); } }
    free(resto);
    return achou;
}

static void anexar(int idx, const char *nome, const char *texto, const char *modo)
{
    char arq[1200]; caminho(arq, sizeof arq, nome, idx);
    FILE *f = fopen(arq, modo);
    if (f) { fputs(texto, f); fclose(f); }
}

/* Whether the marker file nome+N (sem_papel, sem_confirmacao, ocupado) is in the data folder. */
static int marcado(const char *nome, int idx)
{
    char arq[1200]; struct stat st; caminho(arq, sizeof arq, nome, idx);
    return stat(arq, &st) == 0;
}

static long so_digitos(const char *v)
{
    long r = 0; for (; *v; v++) if (isdigit((unsigned char)*v)) r = r * 10 + (*v - '0');
    return r;
}

void PGW_Init(const char *empresa, const char *versao, const char *pasta_dados, unsigned short porta, unsigned short quantidade, int *ret)
{
    (void)empresa; (void)versao; (void)porta;
    struct stat st;
    if (!pasta_dados || !*pasta_dados || quantidade == 0 || quantidade > MAX_TERM) { *ret = RET_INVPARAM; return; }
    if (stat(pasta_dados, &st) != 0 || !S_ISDIR(st.st_mode)) { *ret = RET_WRITEERR; return; }
    pthread_mutex_lock(&trava);
    snprintf(pasta, sizeof pasta, "%s", pasta_dados);
    terminais = quantidade; iniciado = 1;
    memset(eft, 0, sizeof eft);
    pthread_mutex_unlock(&trava);
    *ret = RET_OK;
}

unsigned short PGW_End(void) { iniciado = 0; return 0; }

int PGW_CheckStatus(unsigned short idx, int *status, char *modelo, char *mac, int *ret)
{
    if (!iniciado) { *status = STAT_NOLISTEN; *ret = RET_INVPARAM; return *ret; }
    if (idx >= terminais) { *status = STAT_NOLISTEN; *ret = RET_OK; return 0; }
    *status = conectado(idx) ? STAT_IDLE : STAT_NOCONN;
    /* The caller's strings are fixed buffers: filled only as far as they reach. */
    if (modelo && *modelo) strncpy(modelo, "POS STAND-IN", strlen(modelo));
    if (mac && *mac) { char m[24]; snprintf(m, sizeof m, "00:00:00:00:00:%02X", idx); strncpy(mac, m, strlen(mac)); }
    *ret = RET_OK;
    return 0;
}

#define EXIGIR_TERMINAL(idx, ret) do { if (!valido(idx)) { *(ret) = RET_INVPARAM; return; } if (!conectado(idx)) { *(ret) = RET_NOCONN; return; } if (marcado("ocupado", idx)) { *(ret) = RET_BUSY; return; } } while (0)

void PGW_Display(unsigned short idx, const char *msg, int *ret) { EXIGIR_TERMINAL(idx, ret); anexar(idx, "display", msg, "w"); *ret = RET_OK; }
void PGW_ClearKey(unsigned short idx, int *ret) { EXIGIR_TERMINAL(idx, ret); *ret = RET_OK; }
void PGW_Beep(unsigned short idx, int tipo, int *ret) { (void)tipo; EXIGIR_TERMINAL(idx, ret); *ret = RET_OK; }
void PGW_StartMenu(unsigned short idx, int *ret) { EXIGIR_TERMINAL(idx, ret); opcoes_menu[idx] = 0; *ret = RET_OK; }
void PGW_AddMenuOption(unsigned short idx, const char *opcao, int *ret) { (void)opcao; EXIGIR_TERMINAL(idx, ret); opcoes_menu[idx]++; *ret = RET_OK; }

void PGW_ExecMenu(unsigned short idx, const char *titulo, unsigned short tempo, unsigned short *selecao, int *ret)
{
    (void)tempo; char acao[64];
    EXIGIR_TERMINAL(idx, ret);
    anexar(idx, "display", titulo, "w");
    if (!proxima_acao(idx, acao, sizeof acao)) { *ret = RET_TIMEOUT; return; }
    int escolha = atoi(acao);
    if (escolha < 0 || escolha >= opcoes_menu[idx]) { *ret = RET_INVPARAM; return; }
    *selecao = (unsigned short)escolha;
    *ret = RET_OK;
}

void PGW_WaitKey(unsigned short idx, unsigned short tempo, int *tecla, int *ret)
{
    (void)tempo; char acao[64];
    EXIGIR_TERMINAL(idx, ret);
    if (!proxima_acao(idx, acao, sizeof acao)) { *ret = RET_TIMEOUT; return; }
    *tecla = atoi(acao);
    *ret = RET_OK;
}

void PGW_GetData(unsigned short idx, const char *prompt, const char *formato, unsigned short minimo, unsigned short maximo,
                 int esquerda, int alfa, int mascara, unsigned short tempo, unsigned char *dados, unsigned short linha, int *ret)
{
    (void)formato; (void)esquerda; (void)alfa; (void)mascara; (void)tempo; (void)linha;
    char acao[256];
    EXIGIR_TERMINAL(idx, ret);
    anexar(idx, "display", prompt, "w");
    if (!proxima_acao(idx, acao, sizeof acao)) { *ret = RET_TIMEOUT; return; }
    size_t n = strlen(acao);
    if (n < minimo || n > maximo) { *ret = RET_INVPARAM; return; }
    memcpy(dados, acao, n + 1);
    *ret = RET_OK;
}

void PGW_Disconnect(unsigned int idx, int *ret) { *ret = valido((int)idx) ? RET_OK : RET_INVPARAM; }

void PGW_Print(unsigned short idx, const char *texto, int *ret)
{
    EXIGIR_TERMINAL(idx, ret);
    if (marcado("sem_papel", idx)) { *ret = RET_NOPAPER; return; }
    anexar(idx, "impressao", texto, "a"); anexar(idx, "impressao", "\n", "a");
    *ret = RET_OK;
}

void PGW_PrnFeed(unsigned short idx, int *ret) { EXIGIR_TERMINAL(idx, ret); anexar(idx, "impressao", "\n", "a"); *ret = RET_OK; }

void PGW_PrnSymbolCode(unsigned short idx, const char *dados, int simbologia, int *ret)
{
    EXIGIR_TERMINAL(idx, ret);
    if (marcado("sem_papel", idx)) { *ret = RET_NOPAPER; return; }
    char linha[1200]; snprintf(linha, sizeof linha, "[%s %s]\n", simbologia == 58 ? "QRCODE" : "CODIGO", dados);
    anexar(idx, "impressao", linha, "a");
    *ret = RET_OK;
}

void PGW_EFT_Start(unsigned short idx, int operacao, int *ret)
{
    EXIGIR_TERMINAL(idx, ret);
    if (operacao != 1 && operacao != 2 && operacao != 4) { *ret = RET_INVPARAM; return; }
    memset(&eft[idx], 0, sizeof eft[idx]);
    eft[idx].operacao = operacao; eft[idx].venda = -1;
    *ret = RET_OK;
}

void PGW_EFT_AddParam(unsigned short idx, int parametro, const char *valor, int *ret)
{
    EXIGIR_TERMINAL(idx, ret);
    if (!eft[idx].operacao || eft[idx].executada) { *ret = RET_EFTERR; return; }
    switch (parametro) {
    case 6: eft[idx].centavos = so_digitos(valor); break;
    case 12: snprintf(eft[idx].referencia, sizeof eft[idx].referencia, "%s", valor); break;
    case 13: snprintf(eft[idx].autorizacao_original, sizeof eft[idx].autorizacao_original, "%s", valor); break;
    }
    *ret = RET_OK;
}

static void recibo(eft_t *e, const char *titulo)
{
    size_t n = strlen(e->cartao);
    const char *final = n >= 4 ? e->cartao + n - 4 : e->cartao;
    for (int via = 0; via < 2; via++)
        snprintf(via ? e->recibo_loja : e->recibo_cliente, sizeof e->recibo_cliente,
                 "%s\n%s\nCARTAO %s ****%s\nVALOR R$ %ld,%02ld\nAUT: %s STAN: %s\n",
                 via ? "VIA ESTABELECIMENTO" : "VIA CLIENTE", titulo, e->bandeira, final, e->centavos / 100, e->centavos % 100, e->autorizacao, e->stan);
}

void PGW_EFT_Exec(unsigned short idx, int *ret)
{
    EXIGIR_TERMINAL(idx, ret);
    eft_t *e = &eft[idx];
    if (!e->operacao || e->executada) { *ret = RET_EFTERR; return; }
    pthread_mutex_lock(&trava);
    e->executada = 1;
    time_t t = time(NULL); struct tm tm; localtime_r(&t, &tm);
    strftime(e->hora, sizeof e->hora, "%y%m%d%H%M%S", &tm);
    snprintf(e->stan, sizeof e->stan, "%06ld", ++sequencia);
    snprintf(e->rrn, sizeof e->rrn, "%012ld", sequencia * 104729);
    *ret = RET_OK;
    if (e->operacao == 1) {
        if (!proxima_acao(idx, e->cartao, sizeof e->cartao)) { snprintf(e->msg, sizeof e->msg, "TEMPO ESGOTADO"); *ret = RET_TIMEOUT; }
        else if (e->centavos <= 0 || !luhn(e->cartao)) { snprintf(e->msg, sizeof e->msg, "TRANSACAO NEGADA: CARTAO INVALIDO"); *ret = RET_CANCEL; }
        else {
            snprintf(e->bandeira, sizeof e->bandeira, "%s", e->cartao[0] == '4' ? "VISA" : e->cartao[0] == '5' ? "MASTERCARD" : "ELO");
            snprintf(e->autorizacao, sizeof e->autorizacao, "%06ld", (sequencia * 7919) % 1000000);
            snprintf(e->msg, sizeof e->msg, "TRANSACAO APROVADA");
            recibo(e, "VENDA CREDITO");
            if (nvendas < MAX_VENDAS) {
                snprintf(vendas[nvendas].autorizacao, sizeof vendas[nvendas].autorizacao, "%s", e->autorizacao);
                snprintf(vendas[nvendas].rrn, sizeof vendas[nvendas].rrn, "%s", e->rrn);
                vendas[nvendas].centavos = e->centavos; vendas[nvendas].confirmada = vendas[nvendas].cancelada = 0;
                e->venda = nvendas++;
            }
            e->aprovada = 1;
        }
    } else if (e->operacao == 4) {
        int achada = -1;
        for (int i = 0; i < nvendas; i++)
            if (vendas[i].confirmada && !vendas[i].cancelada && strcmp(vendas[i].autorizacao, e->autorizacao_original) == 0 && strcmp(vendas[i].rrn, e->referencia) == 0 && vendas[i].centavos == e->centavos) achada = i;
        if (achada < 0) { snprintf(e->msg, sizeof e->msg, "TRANSACAO ORIGINAL NAO ENCONTRADA"); *ret = RET_CANCEL; }
        else {
            vendas[achada].cancelada = 1;
            snprintf(e->bandeira, sizeof e->bandeira, "CANCELAMENTO");
            snprintf(e->autorizacao, sizeof e->autorizacao, "%06ld", (sequencia * 7919) % 1000000);
            snprintf(e->msg, sizeof e->msg, "CANCELAMENTO APROVADO");
            recibo(e, "CANCELAMENTO");
            e->aprovada = 1;
        }
    } else {
        long total = 0; int n = 0;
        for (int i = 0; i < nvendas; i++) if (vendas[i].confirmada && !vendas[i].cancelada) { total += vendas[i].centavos; n++; }
        snprintf(e->msg, sizeof e->msg, "RELATORIO EMITIDO");
        snprintf(e->recibo_cliente, sizeof e->recibo_cliente, "RESUMO DE VENDAS\nVENDAS: %d\nTOTAL R$ %ld,%02ld\n", n, total / 100, total % 100);
        e->recibo_loja[0] = 0;
        e->centavos = total;
    }
    pthread_mutex_unlock(&trava);
}

void PGW_EFT_GetInfo(unsigned short idx, int informacao, unsigned short tamanho, unsigned char *destino, int *ret)
{
    EXIGIR_TERMINAL(idx, ret);
    eft_t *e = &eft[idx];
    if (!e->executada) { *ret = RET_EFTERR; return; }
    char valor[2048] = "";
    switch (informacao) {
    case 50: snprintf(valor, sizeof valor, "%s", e->msg); break;
    case 51: snprintf(valor, sizeof valor, "%d", e->operacao); break;
    case 52: snprintf(valor, sizeof valor, "%s", e->stan); break;
    case 53: if (e->aprovada) snprintf(valor, sizeof valor, "%s", e->rrn); break;
    case 54: snprintf(valor, sizeof valor, "%s", e->autorizacao); break;
    case 55: snprintf(valor, sizeof valor, "%s", e->hora); break;
    case 56: if (e->aprovada || e->operacao == 2) snprintf(valor, sizeof valor, "%ld", e->centavos); break;
    case 57: snprintf(valor, sizeof valor, "986"); break;
    case 60: snprintf(valor, sizeof valor, "1"); break;
    case 62: snprintf(valor, sizeof valor, "%s", e->bandeira); break;
    case 66: if (e->aprovada) snprintf(valor, sizeof valor, "REDE STAND-IN"); break;
    case 67: snprintf(valor, sizeof valor, "0"); break;
    case 100: snprintf(valor, sizeof valor, "%d", e->aprovada ? 0 : 1); break;
    case 2000: snprintf(valor, sizeof valor, "%s", e->recibo_cliente); break;
    case 4000: snprintf(valor, sizeof valor, "%s", e->recibo_loja); break;
    case 3000: snprintf(valor, sizeof valor, "%s%s", e->recibo_cliente, e->recibo_loja); break;
    }
    size_t n = strlen(valor);
    if (n + 1 > tamanho) { *ret = RET_BUFOVRFLW; return; }
    memcpy(destino, valor, n + 1);
    *ret = n ? RET_OK : RET_NODATA;
}

void PGW_EFT_PrintReceipt(unsigned short idx, int *ret)
{
    EXIGIR_TERMINAL(idx, ret);
    eft_t *e = &eft[idx];
    if (!e->executada || (!e->recibo_cliente[0] && !e->recibo_loja[0])) { *ret = RET_NODATA; return; }
    if (marcado("sem_papel", idx)) { *ret = RET_NOPAPER; return; }
    anexar(idx, "impressao", e->recibo_cliente, "a");
    anexar(idx, "impressao", e->recibo_loja, "a");
    *ret = RET_OK;
}

void PGW_EFT_Confirm(unsigned short idx, int resultado, int *ret)
{
    EXIGIR_TERMINAL(idx, ret);
    eft_t *e = &eft[idx];
    if (!e->executada) { *ret = RET_EFTERR; return; }
    if (resultado == 1 && marcado("sem_confirmacao", idx)) { *ret = RET_SOCKETERR; return; }
    pthread_mutex_lock(&trava);
    if (e->venda >= 0) {
        if (resultado == 1) vendas[e->venda].confirmada = 1;
        else vendas[e->venda].cancelada = 1;
        char linha[64]; snprintf(linha, sizeof linha, "%s %s\n", resultado == 1 ? "CONFIRMADA" : "DESFEITA", e->autorizacao);
        anexar(idx, "host", linha, "a");
        e->venda = -1;
    }
    pthread_mutex_unlock(&trava);
    *ret = RET_OK;
}
