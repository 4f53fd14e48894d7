/* Stand-in for the NTK POS library PTI_DLL.dll (Mono loads it as libPTI_DLL.so), which drives
 * the Wi-Fi payment terminals, with the calls 035's Declaracoes declares. It plays the terminals
 * in memory:
 * - PTI_Init(…, log folder, port, number of terminals, …) starts it (-2009 when the log folder
 *   can't be written, -2001 with no terminals); PTI_ConnectionLoop then reports each terminal
 *   once as newly connected (-2016: ids "1", "2"…), -2017 when none is new; calls naming a
 *   terminal that is not connected give -2002;
 * - the terminal's keyboard: PTI_ExecMenu, PTI_GetData and PTI_WaitKey take the next entry of
 *   the environment variable PTI_STANDIN_TECLADO (entries separated by ';': the zero-based menu
 *   option, the typed text, the key; "C" is the cancel key), -2004 (time-out) when none is left;
 * - PTI_EFT_Start(32 administrative, 33 sale, 34 reversal), PTI_EFT_AddParam (37 amount in
 *   cents as text, 38 currency, 88 original NSU, 87 original date ddMMyy) and PTI_EFT_Exec run
 *   the operation: a sale is approved with authorization code, NSU and receipts, or declined
 *   (-2010) when PTI_STANDIN_NEGAR is set; a reversal needs an approved sale of that NSU and
 *   amount; PTI_EFT_GetInfo reads the results (codes of 035's PRI_OperacoesParametros);
 * - PTI_Print and PTI_EFT_PrintReceipt print on the terminal's paper, the file
 *   POS_<terminal>.txt in the log folder (-2015 when PTI_STANDIN_SEMPAPEL is set).
 * Return codes as 035's PTI_Retorno. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <unistd.h>

enum { OK = 0, INVPARAM = -2001, NOCONN = -2002, TIMEOUT = -2004, CANCEL = -2005, NODATA = -2006,
       WRITEERR = -2009, EFTERR = -2010, NOPAPER = -2015, NEWCONN = -2016, NONEWCONN = -2017 };
enum { OPERATION = 1, CARDTYPE = 4, DATETIME = 6, AUTHSYST = 8, AUTMERCHID = 10, FINTYPE = 11,
       INSTALLMENTS = 12, RESULTMSG = 14, AUTLOCREF = 15, AUTEXTREF = 16, AUTHCODE = 17,
       CARDNAME = 21, RCPTMERCH = 25, RCPTCHOLDER = 26, TOTAMNT = 37, CURRENCY = 38,
       TRNORIGDATE = 87, TRNORIGNSU = 88, MAXINFO = 128 };
#define MAXTERM 16
#define MAXVENDAS 256

typedef struct {
    int conectado, menuOpcoes, operacao;
    char *param[MAXINFO], *info[MAXINFO];
} Terminal;

static int iniciada, quantidade, conectados, nsu, proximaTecla;
static char pasta[512];
static Terminal term[MAXTERM];
static struct { char nsu[16]; long centavos; int estornada; } vendas[MAXVENDAS];
static int nVendas;

static void def(char **tab, int id, const char *v) { free(tab[id]); tab[id] = v ? strdup(v) : NULL; }

static void limpar(char **tab) { for (int i = 0; i < MAXINFO; i++) def(tab, i, NULL); }

static Terminal *terminal(const char *id, short *ret)
{
    int n = id ? atoi(id) : 0;
    if (!iniciada || n < 1 || n > conectados || !term[n - 1].conectado) { *ret = NOCONN; return NULL; }
    *ret = OK;
    return &term[n - 1];
}

/* next entry typed on the terminal's keyboard; NULL when none is left */
static const char *tecla(char *dest, size_t tam)
{
    const char *fila = getenv("PTI_STANDIN_TECLADO");
    if (fila == NULL) return NULL;
    for (int i = 0; i < proximaTecla; i++) {
        fila = strchr(fila, ';');
        if (fila == NULL) return NULL;
        fila++;
    }
    if (*fila == 0) return NULL;
    size_t n = strcspn(fila, ";");
    if (n >= tam) n = tam - 1;
    memcpy(dest, fila, n);
    dest[n] = 0;
    proximaTecla++;
    return dest;
}

static int imprimir(const char *idTerminal, const char *texto)
{
    if (getenv("PTI_STANDIN_SEMPAPEL") != NULL) return NOPAPER;
    if (!pasta[0]) return OK;
    char nome[600];
    snprintf(nome, sizeof nome, "%s/POS_%s.txt", pasta, idTerminal);
    FILE *f = fopen(nome, "a");
    if (f == NULL) return NOPAPER;
    fprintf(f, "%s\n", texto);
    fclose(f);
    return OK;
}

void PTI_Init(const char *empresa, const char *versao, const char *capacidades, const char *pastaLog,
              unsigned short porta, unsigned short terminais, const char *mensagem, unsigned short ocioso, short *ret)
{
    if (terminais == 0 || terminais > MAXTERM) { *ret = INVPARAM; return; }
    pasta[0] = 0;
    if (pastaLog != NULL && *pastaLog) {
        char nome[600];
        snprintf(nome, sizeof nome, "%s/PTI_DLL.log", pastaLog);
        FILE *f = fopen(nome, "a");
        if (f == NULL) { *ret = WRITEERR; return; }
        fprintf(f, "PTI_Init %.40s %.40s capacidades=%s porta=%u terminais=%u\n", empresa, versao, capacidades, porta, terminais);
        fclose(f);
        strncpy(pasta, pastaLog, sizeof pasta - 1);
    }
    for (int i = 0; i < MAXTERM; i++) { term[i].conectado = 0; limpar(term[i].param); limpar(term[i].info); }
    quantidade = terminais;
    conectados = 0;
    proximaTecla = 0;
    iniciada = 1;
    *ret = OK;
}

void PTI_ConnectionLoop(char *id, char *modelo, char *mac, char *serie, short *ret)
{
    if (!iniciada) { *ret = NOCONN; return; }
    if (conectados >= quantidade) { *ret = NONEWCONN; return; }
    term[conectados].conectado = 1;
    conectados++;
    sprintf(id, "%d", conectados);
    strcpy(modelo, "D195");
    sprintf(mac, "001A2B3C4D%02d", conectados);
    sprintf(serie, "NTK%07d", conectados);
    *ret = NEWCONN;
}

void PTI_CheckStatus(const char *id, unsigned short *estado, char *modelo, char *mac, char *serie, short *ret)
{
    Terminal *t = terminal(id, ret);
    if (t == NULL) { *estado = 2; return; }
    int n = atoi(id);
    *estado = 0;
    strcpy(modelo, "D195");
    sprintf(mac, "001A2B3C4D%02d", n);
    sprintf(serie, "NTK%07d", n);
}

void PTI_Disconnect(const char *id, unsigned short espera, short *ret)
{
    Terminal *t = terminal(id, ret);
    if (t) t->conectado = 0;
}

void PTI_Display(const char *id, const char *msg, short *ret) { terminal(id, ret); }
void PTI_ClearKey(const char *id, short *ret) { terminal(id, ret); }
void PTI_PrnFeed(const char *id, short *ret) { if (terminal(id, ret)) *ret = imprimir(id, ""); }

void PTI_WaitKey(const char *id, short espera, short *key, short *ret)
{
    char v[32];
    if (!terminal(id, ret)) return;
    if (tecla(v, sizeof v) == NULL) { *ret = TIMEOUT; return; }
    *key = (short)atoi(v);
}

void PTI_StartMenu(const char *id, short *ret)
{
    Terminal *t = terminal(id, ret);
    if (t) t->menuOpcoes = 0;
}

void PTI_AddMenuOption(const char *id, const char *opcao, short *ret)
{
    Terminal *t = terminal(id, ret);
    if (t == NULL) return;
    if (opcao == NULL || t->menuOpcoes >= 20) { *ret = INVPARAM; return; }
    t->menuOpcoes++;
}

void PTI_ExecMenu(const char *id, const char *prompt, short espera, short *opcao, short *ret)
{
    char v[32];
    Terminal *t = terminal(id, ret);
    if (t == NULL) return;
    if (t->menuOpcoes == 0) { *ret = INVPARAM; return; }
    if (tecla(v, sizeof v) == NULL) { *ret = TIMEOUT; return; }
    if (v[0] == 'C') { *ret = CANCEL; return; }
    int n = atoi(v);
    if (n < 0 || n >= t->menuOpcoes) { *ret = INVPARAM; return; }
    *opcao = (short)n;
}

void PTI_GetData(const char *id, const char *prompt, const char *formato, short minimo, short maximo, int daEsquerda,
                 int alfanumerico, int mascara, short espera, char *dado, short linha, short *ret)
{
    char v[64];
    if (!terminal(id, ret)) return;
    if (tecla(v, sizeof v) == NULL) { *ret = TIMEOUT; return; }
    if (v[0] == 'C') { *ret = CANCEL; return; }
    int n = (int)strlen(v);
    if (n < minimo || n > maximo) { *ret = INVPARAM; return; }
    strcpy(dado, v);
}

void PTI_Print(const char *id, const char *texto, short *ret)
{
    if (terminal(id, ret)) *ret = imprimir(id, texto ? texto : "");
}

void PTI_PrnSymbolCode(const char *id, const char *texto, int simbologia, short *ret)
{
    if (!terminal(id, ret)) return;
    if (simbologia < 2 || simbologia > 4 || texto == NULL) { *ret = INVPARAM; return; }
    *ret = imprimir(id, texto);
}

void PTI_EFT_Start(const char *id, int operacao, short *ret)
{
    Terminal *t = terminal(id, ret);
    if (t == NULL) return;
    if (operacao < 32 || operacao > 34) { *ret = INVPARAM; return; }
    t->operacao = operacao;
    limpar(t->param);
    limpar(t->info);
}

void PTI_EFT_AddParam(const char *id, int param, const char *valor, short *ret)
{
    Terminal *t = terminal(id, ret);
    if (t == NULL) return;
    if (!t->operacao) { *ret = EFTERR; return; }
    if (param <= 0 || param >= MAXINFO || valor == NULL) { *ret = INVPARAM; return; }
    def(t->param, param, valor);
}

static long centavos(const char *v)
{
    if (v == NULL || *v == 0 || strspn(v, "0123456789") != strlen(v)) return -1;
    return atol(v);
}

static void comprovantes(Terminal *t, const char *titulo, long valor)
{
    char via[1024], data[32];
    time_t agora = time(NULL);
    strftime(data, sizeof data, "%d/%m/%Y %H:%M:%S", localtime(&agora));
    const char *vias[] = { "VIA CLIENTE", "VIA ESTABELECIMENTO" };
    for (int i = 0; i < 2; i++) {
        snprintf(via, sizeof via, "NTK POS\r\n%s\r\n%s\r\n%s\r\n%s %s\r\nVALOR: R$ %ld,%02ld\r\nAUT: %s NSU: %s",
                 vias[i], titulo, data, t->info[CARDNAME], "CREDITO", valor / 100, valor % 100,
                 t->info[AUTHCODE] ? t->info[AUTHCODE] : "", t->info[AUTEXTREF]);
        def(t->info, i == 0 ? RCPTCHOLDER : RCPTMERCH, via);
    }
}

static void aprovar(Terminal *t, const char *mensagem, long valor)
{
    char v[64];
    time_t agora = time(NULL);
    nsu++;
    snprintf(v, sizeof v, "%06d", 200000 + nsu * 13); def(t->info, AUTHCODE, v);
    snprintf(v, sizeof v, "%09d", 700000000 + nsu); def(t->info, AUTEXTREF, v);
    snprintf(v, sizeof v, "%d", 1000 + nsu); def(t->info, AUTLOCREF, v);
    snprintf(v, sizeof v, "NTK%06d", nsu); def(t->info, AUTMERCHID, v);
    snprintf(v, sizeof v, "%ld", valor); def(t->info, TOTAMNT, v);
    strftime(v, sizeof v, "%d%m%y", localtime(&agora)); def(t->info, TRNORIGDATE, v);
    strftime(v, sizeof v, "%y%m%d%H%M%S", localtime(&agora)); def(t->info, DATETIME, v);
    def(t->info, CURRENCY, t->param[CURRENCY] ? t->param[CURRENCY] : "986");
    def(t->info, CARDNAME, "MASTERCARD");
    def(t->info, CARDTYPE, "1");
    def(t->info, AUTHSYST, "CIELO");
    def(t->info, FINTYPE, "1");
    def(t->info, INSTALLMENTS, "1");
    def(t->info, RESULTMSG, mensagem);
    comprovantes(t, mensagem, valor);
}

void PTI_EFT_Exec(const char *id, short *ret)
{
    char v[16];
    Terminal *t = terminal(id, ret);
    if (t == NULL) return;
    if (!t->operacao) { *ret = EFTERR; return; }
    snprintf(v, sizeof v, "%d", t->operacao);
    def(t->info, OPERATION, v);
    if (t->operacao == 32) {
        def(t->info, RESULTMSG, "OPERACAO ADMINISTRATIVA CONCLUIDA");
        return;
    }
    long valor = centavos(t->param[TOTAMNT]);
    if (valor <= 0) { *ret = INVPARAM; return; }
    if (t->operacao == 33) {
        if (getenv("PTI_STANDIN_NEGAR") != NULL) {
            def(t->info, RESULTMSG, "TRANSACAO NEGADA");
            *ret = EFTERR;
            return;
        }
        aprovar(t, "TRANSACAO APROVADA", valor);
        if (nVendas < MAXVENDAS) {
            strcpy(vendas[nVendas].nsu, t->info[AUTEXTREF]);
            vendas[nVendas].centavos = valor;
            vendas[nVendas].estornada = 0;
            nVendas++;
        }
        return;
    }
    for (int i = 0; i < nVendas; i++)
        if (t->param[TRNORIGNSU] && strcmp(vendas[i].nsu, t->param[TRNORIGNSU]) == 0 && !vendas[i].estornada
            && vendas[i].centavos == valor && t->param[TRNORIGDATE]) {
            vendas[i].estornada = 1;
            aprovar(t, "CANCELAMENTO APROVADO", valor);
            return;
        }
    def(t->info, RESULTMSG, "TRANSACAO ORIGINAL NAO ENCONTRADA");
    *ret = EFTERR;
}

void PTI_EFT_GetInfo(const char *id, int info, int tamanho, char *valor, short *ret)
{
    Terminal *t = terminal(id, ret);
    if (valor != NULL && tamanho > 0) valor[0] = 0;
    if (t == NULL) return;
    if (info <= 0 || info >= MAXINFO || t->info[info] == NULL) { *ret = NODATA; return; }
    strncpy(valor, t->info[info], tamanho - 1);
    valor[tamanho - 1] = 0;
}

void PTI_EFT_PrintReceipt(const char *id, int vias, short *ret)
{
    Terminal *t = terminal(id, ret);
    if (t == NULL) return;
    if (t->info[RCPTCHOLDER] == NULL) { *ret = NODATA; return; }
    *ret = imprimir(id, t->info[RCPTCHOLDER]);
    if (*ret == OK) *ret = imprimir(id, t->info[RCPTMERCH]);
}

/* 1 confirms the last operation; any other status undoes it (the sale is no longer valid). */
void PTI_EFT_Confirm(const char *id, int status, short *ret)
{
    Terminal *t = terminal(id, ret);
    if (t == NULL) return;
    if (status != 1 && t->operacao == 33 && t->info[AUTEXTREF])
        for (int i = 0; i < nVendas; i++)
            if (strcmp(vendas[i].nsu, t->info[AUTEXTREF]) == 0) vendas[i].estornada = 1;
    t->operacao = 0;
}
