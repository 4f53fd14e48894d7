/* Stand-in for the PayGo Web library PGWebLib.dll (Mono loads it as libPGWebLib.so), with the
 * calls 035's Interop declares. It plays the library, its PIN-pad and the authorizer in memory:
 * - PW_iInit(folder) starts it; PW_iNewTransac(operation) opens a transaction (1 terminal
 *   installation, 2 administrative menu, 3 sale) and PW_iAddParam gives its parameters;
 * - PW_iExecTransac runs it: it asks for what is missing with PWRET_MOREDATA and PW_GetData
 *   items (sale: card type menu, then the card on the PIN-pad; administrative: the option menu),
 *   then answers: installation needs PDC, server and CNPJ; a sale is approved with an
 *   authorization code, NSU and receipts, or declined ("TRANSACAO NAO AUTORIZADA") when the
 *   environment variable PGWEBLIB_NEGAR is set or the amount is missing;
 * - the results are read with PW_iGetResult (amounts in cents as text, receipt lines ending in
 *   "\r\n"); the PIN-pad steps are followed with PW_iPPEventLoop (a display message, then OK);
 * - an approved transaction stays pending until PW_iConfirmation; one left pending is reported
 *   by the next PW_iExecTransac as PWRET_NOCNFTRANSACTION with its PWINFO_PND* data.
 * Codes and identifiers are those of 035's Enums (E_PWRET, E_PWINFO, PWDAT_TYPE). */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

enum { RET_OK = 0, RET_INVPARAM = -1, RET_NODATA = -2, RET_MOREDATA = -3, RET_DLLNOTINIT = -4,
       RET_TRNNOTINIT = -5, RET_CANCEL = -6, RET_DISPLAY = -7, RET_NOTHING = -8, RET_FROMHOST = -9,
       RET_NOCNFTRANSACTION = -10 };
enum { OPER_ACTIVATE = 1, OPER_MENUADM = 2, OPER_SALE = 3 };
enum { AUTHORIZERID = 5, SERVERIP = 6, CNPJ = 7, CURRENCY = 15, AMOUNT = 17, CARDTYPE = 18,
       REQNUM = 20, AUTLOCREF = 21, AUTEXTREF = 22, VIRTMERCH = 23, AUTHSYST = 24, AUTHCODE = 25,
       CARDNAME = 26, INSTALLMENTS = 27, CARDEXPDATE = 28, CHOLDERNAME = 29, DEFAULTCARDPARCPAN = 30,
       RESULTMSG = 31, GENERALREJMSG = 32, RCPTMERCH = 34, RCPTCHOLDER = 35, PNDREQNUM = 37,
       PNDAUTLOCREF = 38, PNDAUTEXTREF = 39, PNDVIRTMERCH = 40, PNDAUTHSYST = 41, OPERATION = 42,
       MAXINFO = 64 };
enum { DAT_MENU = 1, DAT_CARDFULLPAN = 2 };

#pragma pack(push, 1)
typedef struct { char szTextoMenu[41]; } PW_TextoMenu;
typedef struct { char szValorMenu[65]; } PW_ValorMenu;
typedef struct {
    uint16_t wIdentificador;
    uint8_t bTipoDeDado;
    char szPrompt[84];
    uint8_t bNumOpcoesMenu;
    PW_TextoMenu vszTextoMenu[20];
    PW_ValorMenu vszValorMenu[20];
    uint8_t bItemInicial;
    uint8_t bTamanhoMinimo;
    uint8_t bTamanhoMaximo;
    uint32_t ulTipoEntradaCartao;
    char szMsgPrevia[128];
} PW_GetData;
#pragma pack(pop)

static int iniciada, operacao, cartaoLido, pinpad, nsu;
static char pasta[512];
static char parametros[MAXINFO][256];
static char *resultados[MAXINFO];
/* the approved transaction waiting for PW_iConfirmation, and the last confirmed receipts */
static int pendente;
static char pndReq[32], pndLoc[32], pndExt[32], pndVirt[16], pndSist[16];
static char *ultimaViaCliente, *ultimaViaEstab;

static void definir(int id, const char *valor)
{
    free(resultados[id]);
    resultados[id] = strdup(valor);
}

static void limparResultados(void)
{
    for (int i = 0; i < MAXINFO; i++) { free(resultados[i]); resultados[i] = NULL; }
}

int PW_iInit(const char *pszWorkingDir)
{
    if (pszWorkingDir == NULL || *pszWorkingDir == 0) return RET_INVPARAM;
    strncpy(pasta, pszWorkingDir, sizeof pasta - 1);
    iniciada = 1;
    return RET_OK;
}

int PW_iNewTransac(int bOper)
{
    if (!iniciada) return RET_DLLNOTINIT;
    if (bOper < OPER_ACTIVATE || bOper > OPER_SALE) return RET_INVPARAM;
    operacao = bOper;
    cartaoLido = 0;
    pinpad = 0;
    memset(parametros, 0, sizeof parametros);
    limparResultados();
    return RET_OK;
}

int PW_iAddParam(int wParam, const char *pszValue)
{
    if (!operacao) return RET_TRNNOTINIT;
    if (wParam <= 0 || wParam >= MAXINFO || pszValue == NULL) return RET_INVPARAM;
    strncpy(parametros[wParam], pszValue, sizeof parametros[wParam] - 1);
    return RET_OK;
}

static void item(PW_GetData *d, int id, int tipo, const char *prompt)
{
    memset(d, 0, sizeof *d);
    d->wIdentificador = (uint16_t)id;
    d->bTipoDeDado = (uint8_t)tipo;
    strncpy(d->szPrompt, prompt, sizeof d->szPrompt - 1);
}

static void opcao(PW_GetData *d, const char *texto, const char *valor)
{
    strcpy(d->vszTextoMenu[d->bNumOpcoesMenu].szTextoMenu, texto);
    strcpy(d->vszValorMenu[d->bNumOpcoesMenu].szValorMenu, valor);
    d->bNumOpcoesMenu++;
}

static void comprovante(char *dest, size_t tam, const char *via, long centavos, const char *autorizacao, const char *nsuHost)
{
    time_t agora = time(NULL);
    char data[32];
    strftime(data, sizeof data, "%d/%m/%Y %H:%M", localtime(&agora));
    snprintf(dest, tam,
             "PAYGO WEB\r\n%s\r\nCNPJ %s\r\n%s\r\n%s %s\r\nVALOR: R$ %ld,%02ld\r\nAUT: %s NSU: %s\r\nTRANSACAO APROVADA",
             via, parametros[CNPJ], data, resultados[CARDNAME], parametros[CARDTYPE][0] == '2' ? "DEBITO" : "CREDITO",
             centavos / 100, centavos % 100, autorizacao, nsuHost);
}

static int venda(PW_GetData *dados, short *num)
{
    if (parametros[CARDTYPE][0] == 0) {
        item(&dados[0], CARDTYPE, DAT_MENU, "SELECIONE O TIPO DE CARTAO");
        opcao(&dados[0], "CREDITO", "1");
        opcao(&dados[0], "DEBITO", "2");
        *num = 1;
        return RET_MOREDATA;
    }
    if (!cartaoLido) {
        item(&dados[0], DEFAULTCARDPARCPAN, DAT_CARDFULLPAN, "INSIRA OU PASSE O CARTAO");
        *num = 1;
        return RET_MOREDATA;
    }
    *num = 0;
    long centavos = atol(parametros[AMOUNT]);
    definir(CARDTYPE, parametros[CARDTYPE]);
    definir(CARDNAME, parametros[CARDTYPE][0] == '2' ? "VISA ELECTRO" : "VISA");
    definir(AMOUNT, parametros[AMOUNT]);
    definir(DEFAULTCARDPARCPAN, "476173");
    if (centavos <= 0 || getenv("PGWEBLIB_NEGAR") != NULL) {
        definir(RESULTMSG, centavos <= 0 ? "TRANSACAO NAO AUTORIZADA\r\nVALOR INVALIDO" : "TRANSACAO NAO AUTORIZADA\r\nCARTAO RECUSADO");
        return RET_FROMHOST;
    }
    char aut[16], loc[32], ext[32], req[32], via[1024];
    nsu++;
    snprintf(aut, sizeof aut, "%06d", 100000 + nsu * 7);
    snprintf(loc, sizeof loc, "%d", 5000 + nsu);
    snprintf(ext, sizeof ext, "%09d", 123450000 + nsu);
    snprintf(req, sizeof req, "%d", 900 + nsu);
    definir(RESULTMSG, "TRANSACAO APROVADA");
    definir(AUTHCODE, aut);
    definir(AUTLOCREF, loc);
    definir(AUTEXTREF, ext);
    definir(REQNUM, req);
    definir(VIRTMERCH, "00000001");
    definir(AUTHSYST, "REDE");
    definir(INSTALLMENTS, "1");
    definir(CARDEXPDATE, "1230");
    definir(CHOLDERNAME, "CLIENTE PAYGO");
    comprovante(via, sizeof via, "VIA CLIENTE", centavos, aut, ext);
    definir(RCPTCHOLDER, via);
    comprovante(via, sizeof via, "VIA ESTABELECIMENTO", centavos, aut, ext);
    definir(RCPTMERCH, via);
    pendente = 1;
    strcpy(pndReq, req); strcpy(pndLoc, loc); strcpy(pndExt, ext); strcpy(pndVirt, "00000001"); strcpy(pndSist, "REDE");
    return RET_OK;
}

static int administrativo(PW_GetData *dados, short *num)
{
    if (parametros[OPERATION][0] == 0) {
        item(&dados[0], OPERATION, DAT_MENU, "MENU ADMINISTRATIVO");
        opcao(&dados[0], "TESTE DE COMUNICACAO", "1");
        opcao(&dados[0], "REIMPRESSAO", "2");
        *num = 1;
        return RET_MOREDATA;
    }
    *num = 0;
    if (parametros[OPERATION][0] == '2') {
        if (ultimaViaCliente == NULL) {
            definir(RESULTMSG, "NAO HA TRANSACAO PARA REIMPRIMIR");
            return RET_FROMHOST;
        }
        definir(RCPTCHOLDER, ultimaViaCliente);
        definir(RCPTMERCH, ultimaViaEstab);
        definir(RESULTMSG, "REIMPRESSAO CONCLUIDA");
        return RET_OK;
    }
    definir(RESULTMSG, "TESTE DE COMUNICACAO OK");
    return RET_OK;
}

static int instalacao(void)
{
    if (!parametros[AUTHORIZERID][0] || !parametros[SERVERIP][0] || !parametros[CNPJ][0]) {
        definir(RESULTMSG, "INSTALACAO NAO REALIZADA\r\nDADOS DO PONTO DE CAPTURA INCOMPLETOS");
        return RET_FROMHOST;
    }
    char msg[320];
    snprintf(msg, sizeof msg, "PONTO DE CAPTURA %s INSTALADO", parametros[AUTHORIZERID]);
    definir(RESULTMSG, msg);
    return RET_OK;
}

int PW_iExecTransac(PW_GetData *vstParam, short *piNumParam)
{
    if (!iniciada) return RET_DLLNOTINIT;
    if (!operacao) return RET_TRNNOTINIT;
    if (vstParam == NULL || piNumParam == NULL || *piNumParam < 1) return RET_INVPARAM;
    if (pendente) {
        definir(PNDREQNUM, pndReq); definir(PNDAUTLOCREF, pndLoc); definir(PNDAUTEXTREF, pndExt);
        definir(PNDVIRTMERCH, pndVirt); definir(PNDAUTHSYST, pndSist);
        *piNumParam = 0;
        return RET_NOCNFTRANSACTION;
    }
    switch (operacao) {
    case OPER_SALE: return venda(vstParam, piNumParam);
    case OPER_MENUADM: return administrativo(vstParam, piNumParam);
    default: *piNumParam = 0; return instalacao();
    }
}

int PW_iGetResult(int iInfo, char *pszData, int ulDataSize)
{
    if (iInfo <= 0 || iInfo >= MAXINFO || pszData == NULL || ulDataSize <= 0) return RET_INVPARAM;
    if (resultados[iInfo] == NULL) { pszData[0] = 0; return RET_NODATA; }
    strncpy(pszData, resultados[iInfo], ulDataSize - 1);
    pszData[ulDataSize - 1] = 0;
    return RET_OK;
}

/* 1 confirms; the others reverse. The references must be those of the pending transaction. */
int PW_iConfirmation(unsigned int ulResult, const char *pszReqNum, const char *pszLocRef, const char *pszExtRef,
                     const char *pszVirtMerch, const char *pszAuthSyst)
{
    if (!iniciada) return RET_DLLNOTINIT;
    if (!pendente) return RET_NODATA;
    if (pszReqNum == NULL || pszLocRef == NULL || strcmp(pszReqNum, pndReq) != 0 || strcmp(pszLocRef, pndLoc) != 0)
        return RET_INVPARAM;
    if (ulResult == 1 && resultados[RCPTCHOLDER] != NULL && strcmp(resultados[AUTLOCREF] ? resultados[AUTLOCREF] : "", pndLoc) == 0) {
        free(ultimaViaCliente); free(ultimaViaEstab);
        ultimaViaCliente = strdup(resultados[RCPTCHOLDER]);
        ultimaViaEstab = strdup(resultados[RCPTMERCH]);
    }
    pendente = 0;
    return RET_OK;
}

/* PIN-pad: each step shows one message, then a poll with nothing new, then its result. */
static int passoPinpad(void)
{
    if (!operacao) return RET_TRNNOTINIT;
    pinpad = 1;
    return RET_OK;
}

int PW_iPPEventLoop(char *pszDisplay, unsigned int ulDisplaySize)
{
    switch (pinpad) {
    case 1:
        if (pszDisplay != NULL && ulDisplaySize > 0) {
            strncpy(pszDisplay, "APROXIME, INSIRA OU PASSE O CARTAO", ulDisplaySize - 1);
            pszDisplay[ulDisplaySize - 1] = 0;
        }
        pinpad = 2;
        return RET_DISPLAY;
    case 2:
        pinpad = 3;
        return RET_NOTHING;
    case 3:
        pinpad = 0;
        cartaoLido = 1;
        return RET_OK;
    default:
        return RET_OK;
    }
}

int PW_iPPAbort(void) { pinpad = 0; return RET_OK; }
int PW_iPPGetCard(unsigned short i) { return passoPinpad(); }
int PW_iPPGoOnChip(unsigned short i) { return passoPinpad(); }
int PW_iPPFinishChip(unsigned short i) { return passoPinpad(); }
int PW_iPPConfirmData(unsigned short i) { return passoPinpad(); }
int PW_iPPPositiveConfirmation(unsigned short i) { return passoPinpad(); }
int PW_iPPGenericCMD(unsigned short i) { return passoPinpad(); }
int PW_iPPGetPIN(unsigned short i) { return passoPinpad(); }
int PW_iPPGetData(unsigned short i) { return passoPinpad(); }
int PW_iPPRemoveCard(void) { return passoPinpad(); }
