/* Stand-in for the Scope TEF client library (Scope.dll -> libScope.so under Mono).
 * Keeps the Scope server in memory: the open session, its pending transaction and the confirmed
 * sales. A started operation is a chain of steps that ScopeStatus reports and the application
 * answers with ScopeGetParam / ScopeResumeParam:
 *   0xFC01 collect the number of instalments (1 digit), 0xFC03 collect the control number of the
 *   sale to cancel (Op1 "cancelamento"), 0xFC02 receipt ready (ScopeGetCupomEx), 0xFCFF message
 *   (Op1 "autorizado" / "cancelamento"), then 0 (done; ScopeObtemHandle/ScopeObtemCampoExt give
 *   the fields) or an error status with the text in ScopeGetLastMsg.
 * The card is the one on the pin pad: SCOPE_CARTAO (default 4111111111111111); a number that
 * fails the Luhn check is declined. ScopeFechaSessaoTEF(1) confirms the session's sale, 0 undoes it. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <pthread.h>
#include "../TefCartao/luhn.h"

#define ST_COLETA_PARCELAS 0xFC01
#define ST_CUPOM 0xFC02
#define ST_COLETA_CONTROLE 0xFC03
#define ST_MENSAGEM 0xFCFF
#define ST_NEGADA 0xFF03
#define ST_CANCELADA 0xFF01
#define ST_NAO_ENCONTRADA 0xFF04
#define ST_SEM_SESSAO 0xFF02
#define MAX_VENDAS 256

typedef struct { char Op1[64], Op2[64], Cl1[64], Cl2[64]; } coleta_msg_t;
typedef struct { unsigned short Bandeira, FormatoDado, TamanhoMinimo, TamanhoMaximo; coleta_msg_t ParamColeta; } param_coleta_t;
typedef struct { char controle[16]; long centavos; int confirmada, cancelada; } venda_t;

static pthread_mutex_t trava = PTHREAD_MUTEX_INITIALIZER;
static int aberto = 0, sessao = 0, status_atual = 0, cancelamento = 0, parcelas = 1;
static long centavos = 0, sequencia = 2000;
static char empresa[8], filial[8], cartao[32], controle[16], nsu[16];
static char cupom_cliente[1024], cupom_loja[1024], cupom_reduzido[256];
static coleta_msg_t ultima;
static venda_t vendas[MAX_VENDAS];
static int nvendas = 0, venda_sessao = -1, venda_cancelada = -1;

static void msg(const char *op1, const char *op2)
{
    memset(&ultima, 0, sizeof ultima);
    snprintf(ultima.Op1, sizeof ultima.Op1, "%s", op1);
    snprintf(ultima.Op2, sizeof ultima.Op2, "%s", op2);
    snprintf(ultima.Cl2, sizeof ultima.Cl2, "%s", op2);
}

static long digitos(const char *v) { long r = 0; for (; v && *v; v++) if (isdigit((unsigned char)*v)) r = r * 10 + (*v - '0'); return r; }

static const char *bandeira(void) { return cartao[0] == '4' ? "VISA" : cartao[0] == '5' ? "MASTERCARD" : "ELO"; }

static void cupons(const char *titulo)
{
    size_t n = strlen(cartao);
    const char *final = n >= 4 ? cartao + n - 4 : cartao;
    snprintf(cupom_cliente, sizeof cupom_cliente, "SCOPE - VIA CLIENTE\n%s\n%s ****%s\nVALOR R$ %ld,%02ld %dX\nCONTROLE: %s\n", titulo, bandeira(), final, centavos / 100, centavos % 100, parcelas, controle);
    snprintf(cupom_loja, sizeof cupom_loja, "SCOPE - VIA LOJA\n%s\n%s ****%s\nVALOR R$ %ld,%02ld %dX\nCONTROLE: %s\n", titulo, bandeira(), final, centavos / 100, centavos % 100, parcelas, controle);
    snprintf(cupom_reduzido, sizeof cupom_reduzido, "%s R$ %ld,%02ld CONTROLE %s\n", titulo, centavos / 100, centavos % 100, controle);
}

static void novo_controle(void)
{
    sequencia++;
    snprintf(controle, sizeof controle, "%010ld", sequencia);
    snprintf(nsu, sizeof nsu, "%06ld", sequencia % 1000000);
}

int ScopeOpen(const char *modo, const char *cod_empresa, const char *cod_filial, const char *pdv)
{
    (void)modo; (void)pdv;
    if (!cod_empresa || strlen(cod_empresa) != 4 || !cod_filial || strlen(cod_filial) != 4 || !digitos(cod_empresa)) return 0xFF05;
    pthread_mutex_lock(&trava);
    snprintf(empresa, sizeof empresa, "%s", cod_empresa); snprintf(filial, sizeof filial, "%s", cod_filial);
    aberto = 1;
    pthread_mutex_unlock(&trava);
    return 0;
}

int ScopeClose(void) { aberto = 0; return 0; }

int ScopeAbreSessaoTEF(void)
{
    if (!aberto) return ST_SEM_SESSAO;
    sessao = 1; venda_sessao = venda_cancelada = -1;
    return 0;
}

int ScopeFechaSessaoTEF(int acao, int *desfez)
{
    pthread_mutex_lock(&trava);
    *desfez = 0;
    if (venda_sessao >= 0) { if (acao == 1) vendas[venda_sessao].confirmada = 1; else { vendas[venda_sessao].cancelada = 1; *desfez = 1; } }
    if (venda_cancelada >= 0) { if (acao == 1) vendas[venda_cancelada].cancelada = 1; else *desfez = 1; }
    venda_sessao = venda_cancelada = -1; sessao = 0;
    pthread_mutex_unlock(&trava);
    return 0;
}

static int iniciar(const char *valor)
{
    if (!sessao) return ST_SEM_SESSAO;
    centavos = digitos(valor); parcelas = 1; cancelamento = 0;
    const char *c = getenv("SCOPE_CARTAO");
    snprintf(cartao, sizeof cartao, "%s", c && *c ? c : "4111111111111111");
    msg("parcelas", "Numero de parcelas (1 a 9):");
    status_atual = ST_COLETA_PARCELAS;
    return 0;
}

int ScopeCompraCartaoCredito(const char *valor, const char *taxa) { (void)taxa; return iniciar(valor); }
int ScopeCompraCartaoDebito(const char *valor) { return iniciar(valor); }

int ScopeResumoVendas(void)
{
    if (!sessao) return ST_SEM_SESSAO;
    long total = 0; int n = 0;
    for (int i = 0; i < nvendas; i++) if (vendas[i].confirmada && !vendas[i].cancelada) { total += vendas[i].centavos; n++; }
    snprintf(cupom_cliente, sizeof cupom_cliente, "RESUMO DE VENDAS\nEMPRESA %s FILIAL %s\nVENDAS: %d\nTOTAL R$ %ld,%02ld\n", empresa, filial, n, total / 100, total % 100);
    snprintf(cupom_loja, sizeof cupom_loja, "%s", cupom_cliente);
    cupom_reduzido[0] = 0; controle[0] = nsu[0] = 0; cartao[0] = 0;
    status_atual = ST_CUPOM; cancelamento = 2;
    return 0;
}

int ScopeReimpressaoComprovante(void) { if (!sessao) return ST_SEM_SESSAO; status_atual = ST_CUPOM; cancelamento = 2; return 0; }
int ScopeRecargaCelular(void) { return 0xFF06; }

int ScopeCancelamento(const char *valor, const char *taxa)
{
    (void)taxa;
    if (!sessao) return ST_SEM_SESSAO;
    centavos = digitos(valor); cancelamento = 1;
    msg("cancelamento", "Numero de controle da compra:");
    status_atual = ST_COLETA_CONTROLE;
    return 0;
}

int ScopeStatus(void) { return status_atual; }

int ScopeGetParam(int tipo, param_coleta_t *p)
{
    memset(p, 0, sizeof *p);
    p->TamanhoMinimo = 1; p->TamanhoMaximo = tipo == ST_COLETA_CONTROLE ? 10 : 1;
    p->ParamColeta = ultima;
    return 0;
}

int ScopeResumeParam(int tipo, const char *param, short tamanho, int acao)
{
    (void)tamanho;
    pthread_mutex_lock(&trava);
    if (acao == 2) { msg("erro", "OPERACAO CANCELADA"); status_atual = ST_CANCELADA; pthread_mutex_unlock(&trava); return 0; }
    switch (tipo) {
    case ST_COLETA_PARCELAS:
        parcelas = param && *param ? atoi(param) : 1;
        if (parcelas < 1) parcelas = 1;
        if (centavos <= 0 || !luhn(cartao)) { msg("negada", "TRANSACAO NEGADA"); status_atual = ST_NEGADA; break; }
        novo_controle(); cupons("VENDA CREDITO");
        if (nvendas < MAX_VENDAS) { snprintf(vendas[nvendas].controle, sizeof vendas[nvendas].controle, "%s", controle); vendas[nvendas].centavos = centavos; vendas[nvendas].confirmada = vendas[nvendas].cancelada = 0; venda_sessao = nvendas++; }
        status_atual = ST_CUPOM;
        break;
    case ST_COLETA_CONTROLE: {
        int achada = -1;
        for (int i = 0; i < nvendas; i++) if (vendas[i].confirmada && !vendas[i].cancelada && digitos(vendas[i].controle) == digitos(param) && vendas[i].centavos == centavos) achada = i;
        if (achada < 0) { msg("erro", "TRANSACAO NAO ENCONTRADA"); status_atual = ST_NAO_ENCONTRADA; break; }
        venda_cancelada = achada;
        snprintf(cartao, sizeof cartao, "0000");
        novo_controle(); cupons("CANCELAMENTO");
        status_atual = ST_CUPOM;
        break;
    }
    case ST_CUPOM:
        if (cancelamento == 2) { status_atual = 0; break; }
        msg(cancelamento ? "cancelamento" : "autorizado", cancelamento ? "CANCELAMENTO EFETUADO" : "TRANSACAO AUTORIZADA");
        status_atual = ST_MENSAGEM;
        break;
    case ST_MENSAGEM:
        status_atual = 0;
        break;
    }
    pthread_mutex_unlock(&trava);
    return 0;
}

int ScopeGetLastMsg(coleta_msg_t *m) { *m = ultima; return 0; }

int ScopeObtemHandle(int desloc) { return status_atual == 0 ? 0x10000 + desloc : 0xFF07; }

int ScopeObtemCampoExt(int handle, int campos, int campos2, char delimitador, char *buffer)
{
    (void)campos2; (void)delimitador;
    if (handle <= 0xFFFF) return 0xFF07;
    size_t n = strlen(cartao);
    switch (campos) {
    case 1: sprintf(buffer, "%.6s******%s", cartao, n >= 4 ? cartao + n - 4 : cartao); break;
    case 4: sprintf(buffer, "%s", nsu); break;
    case 262144: sprintf(buffer, "%03d", cartao[0] == '4' ? 1 : cartao[0] == '5' ? 2 : 3); break;
    case 8388608: sprintf(buffer, "%s", bandeira()); break;
    case 16777216: sprintf(buffer, "REDE STAND-IN"); break;
    case 2097152: sprintf(buffer, "%s", controle); break;
    default: buffer[0] = 0;
    }
    return 0;
}

static void copiar(char *destino, unsigned short capacidade, const char *origem)
{
    if (!destino || !capacidade) return;
    snprintf(destino, capacidade, "%s", origem);
}

int ScopeGetCupomEx(unsigned short cap, char *buffer, unsigned short cap_cli, char *cliente, unsigned short cap_loja, char *loja,
                    unsigned short cap_red, char *reduzido, unsigned char *linhas_reduzido)
{
    if (status_atual != ST_CUPOM) return 0xFF08;
    char completo[2048]; snprintf(completo, sizeof completo, "%s%s", cupom_cliente, cupom_loja);
    copiar(buffer, cap, completo); copiar(cliente, cap_cli, cupom_cliente); copiar(loja, cap_loja, cupom_loja); copiar(reduzido, cap_red, cupom_reduzido);
    *linhas_reduzido = cupom_reduzido[0] ? 1 : 0;
    return 0;
}

int ScopePPDisplay(const char *mensagem) { (void)mensagem; return aberto ? 0 : ST_SEM_SESSAO; }
