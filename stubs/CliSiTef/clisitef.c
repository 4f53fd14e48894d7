/* Stand-in for the SiTef client library (CliSiTef.dll -> libCliSiTef.so under Mono).
 * Keeps one SiTef "server" in memory: the configured store, the approved sales, the session in
 * progress. An interactive session (IniciaFuncaoSiTefInterativo, then ContinuaFuncaoSiTefInterativo
 * until it stops returning 10000) asks what the caller's screen must ask (menu 21, free entry 30,
 * amount 34, messages 1-3) and hands back the result fields (command 0) of what it did:
 *   function 0 (sale: credit/debit menu), 2 (debit), 3 (credit): card number -> approved when the
 *     number passes the Luhn check, declined (return 5) otherwise; the menu's cheque asks the
 *     cheque number with command 31 (approved when one is typed; going back (1) shows the menu);
 *   110 (administrative menu: communication test, reprint, cancellation), 200 (cancellation: NSU and
 *     amount of a confirmed sale), 122 (PIX: the QR code as field 107 shown by command 50, an entry
 *     once paid, then 107 empty and 50 again to take it down; approved); any other function code
 *     gives -3 (invalid modality).
 * Result fields: 131 network code, 132 brand code, 133 NSU, 135 authorization code, 105 host date
 * and time, 121 customer receipt, 122 store receipt. FinalizaFuncaoSiTefInterativo confirms (1) or
 * undoes (0) the last session's transaction. Continua -1 cancels the session (-2). */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <pthread.h>
#include "../TefCartao/luhn.h"

#define MAX_VENDAS 256

typedef struct {
    char nsu[16], autorizacao[16], cartao[24];
    long centavos;
    int confirmada, cancelada;
} venda_t;

static pthread_mutex_t trava = PTHREAD_MUTEX_INITIALIZER;
static int configurado = 0;
static char loja[16], terminal[16];
static venda_t vendas[MAX_VENDAS];
static int nvendas = 0;
static long proximo_nsu = 1000;

/* The session in progress. */
enum { E_MENU_VENDA, E_CARTAO, E_CHEQUE, E_PIX, E_NEGADA, E_RESULTADOS, E_MENU_ADM, E_NSU_ORIGINAL, E_VALOR_ORIGINAL, E_NAO_ENCONTRADA, E_FIM };
static int etapa, funcao, resultado_pendente = -1, indice_resultado;
static long centavos;
static char cartao[24], nsu_original[16], texto_cliente[1024], texto_loja[1024], ultimo_cliente[1024], ultimo_loja[1024];
static char campo_nsu[16], campo_autorizacao[16], campo_rede[8], campo_bandeira[8], campo_data[16];
static int venda_em_sessao = -1;   /* index of the sale this session approved, until finalized */

static long ler_centavos(const char *valor)
{
    /* "12,50", "12.50" or "1250" (no separator: cents). */
    long inteiro = 0, fracao = 0; int casas = -1;
    for (const char *p = valor; *p; p++) {
        if (isdigit((unsigned char)*p)) {
            if (casas < 0) inteiro = inteiro * 10 + (*p - '0');
            else if (casas < 2) { fracao = fracao * 10 + (*p - '0'); casas++; }
        } else if ((*p == ',' || *p == '.') && casas < 0) casas = 0;
    }
    if (casas < 0) return inteiro;
    if (casas == 1) fracao *= 10;
    return inteiro * 100 + fracao;
}

static void copiar(char *destino, const char *origem, size_t tamanho)
{
    strncpy(destino, origem ? origem : "", tamanho - 1);
    destino[tamanho - 1] = 0;
}

static void entrada(const char *buffer, char *destino, size_t tamanho)
{
    copiar(destino, buffer, tamanho);
    for (char *p = destino + strlen(destino); p > destino && isspace((unsigned char)p[-1]); ) *--p = 0;
}

static void data_hora(char *destino, size_t tamanho)
{
    time_t t = time(NULL); struct tm tm; localtime_r(&t, &tm);
    strftime(destino, tamanho, "%Y%m%d%H%M%S", &tm);
}

static void aprovar(long valor, const char *numero_cartao, const char *titulo, const char *nsu_cancelado)
{
    snprintf(campo_nsu, sizeof campo_nsu, "%06ld", ++proximo_nsu);
    snprintf(campo_autorizacao, sizeof campo_autorizacao, "%06ld", (proximo_nsu * 7919) % 1000000);
    copiar(campo_rede, "00005", sizeof campo_rede);
    copiar(campo_bandeira, numero_cartao[0] == '4' ? "00001" : numero_cartao[0] == '5' ? "00002" : "00031", sizeof campo_bandeira);
    data_hora(campo_data, sizeof campo_data);
    size_t n = strlen(numero_cartao);
    char final[8]; copiar(final, n >= 4 ? numero_cartao + n - 4 : numero_cartao, sizeof final);
    char extra[64] = "";
    if (nsu_cancelado) snprintf(extra, sizeof extra, "NSU ORIGINAL: %s\n", nsu_cancelado);
    snprintf(texto_cliente, sizeof texto_cliente,
             "SITEF - VIA CLIENTE\n%s\nLOJA %s TERMINAL %s\nCARTAO ****%s\nVALOR R$ %ld,%02ld\n%sNSU: %s AUT: %s\n",
             titulo, loja, terminal, final, valor / 100, valor % 100, extra, campo_nsu, campo_autorizacao);
    snprintf(texto_loja, sizeof texto_loja,
             "SITEF - VIA ESTABELECIMENTO\n%s\nLOJA %s TERMINAL %s\nCARTAO ****%s\nVALOR R$ %ld,%02ld\n%sNSU: %s AUT: %s\n",
             titulo, loja, terminal, final, valor / 100, valor % 100, extra, campo_nsu, campo_autorizacao);
    copiar(ultimo_cliente, texto_cliente, sizeof ultimo_cliente);
    copiar(ultimo_loja, texto_loja, sizeof ultimo_loja);
    indice_resultado = 0;
    etapa = E_RESULTADOS;
}

static void pedir(int *comando, int *tipo, short *minimo, short *maximo, char *buffer, int tam,
                  int c, int t, short mn, short mx, const char *texto)
{
    *comando = c; *tipo = t; *minimo = mn; *maximo = mx;
    memset(buffer, 0, (size_t)tam);
    copiar(buffer, texto, (size_t)tam);
}

int ConfiguraIntSiTefInterativoEx(const char *ip, const char *codigo_loja, const char *numero_terminal, short reservado, const char *parametros)
{
    (void)reservado; (void)parametros;
    if (!ip || !*ip) return 1;
    if (!codigo_loja || strlen(codigo_loja) != 8) return 2;
    for (const char *p = codigo_loja; *p; p++) if (!isdigit((unsigned char)*p)) return 2;
    if (!numero_terminal || strlen(numero_terminal) != 8) return 3;
    pthread_mutex_lock(&trava);
    copiar(loja, codigo_loja, sizeof loja);
    copiar(terminal, numero_terminal, sizeof terminal);
    configurado = 1;
    pthread_mutex_unlock(&trava);
    return 0;
}

int IniciaFuncaoSiTefInterativo(int codigo, const char *valor, const char *cupom, const char *data, const char *hora, const char *operador, const char *restricoes)
{
    (void)cupom; (void)data; (void)hora; (void)operador; (void)restricoes;
    if (!configurado) return -1;
    pthread_mutex_lock(&trava);
    funcao = codigo;
    centavos = valor ? ler_centavos(valor) : 0;
    resultado_pendente = -1;
    cartao[0] = 0;
    int retorno = 10000;
    switch (codigo) {
    case 0: etapa = E_MENU_VENDA; break;
    case 2: case 3: etapa = E_CARTAO; break;
    case 110: etapa = E_MENU_ADM; break;
    case 200: etapa = E_NSU_ORIGINAL; break;
    case 122: etapa = E_PIX; indice_resultado = 0; break;
    default: retorno = -3;
    }
    pthread_mutex_unlock(&trava);
    return retorno;
}

int ContinuaFuncaoSiTefInterativo(int *comando, int *tipo, short *minimo, short *maximo, char *buffer, int tam, int continua)
{
    int retorno = 10000;
    if (continua == -1) return -2;
    pthread_mutex_lock(&trava);
    /* What the previous call asked for comes back in the buffer. */
    switch (resultado_pendente) {
    case E_MENU_VENDA:
        if (buffer[0] == '1' || buffer[0] == '2') { funcao = buffer[0] == '1' ? 3 : 2; etapa = E_CARTAO; }
        else if (buffer[0] == '3') etapa = E_CHEQUE;
        break;
    case E_CHEQUE:
        entrada(buffer, cartao, sizeof cartao);
        if (continua == 1) etapa = E_MENU_VENDA;
        else if (cartao[0]) aprovar(centavos, cartao, "VENDA CHEQUE", NULL);
        break;
    case E_CARTAO:
        entrada(buffer, cartao, sizeof cartao);
        if (!cartao[0]) break;
        if (luhn(cartao) && centavos > 0) {
            aprovar(centavos, cartao, funcao == 2 ? "VENDA DEBITO" : "VENDA CREDITO", NULL);
            if (nvendas < MAX_VENDAS) {
                venda_t *v = &vendas[nvendas];
                copiar(v->nsu, campo_nsu, sizeof v->nsu); copiar(v->autorizacao, campo_autorizacao, sizeof v->autorizacao);
                copiar(v->cartao, cartao, sizeof v->cartao); v->centavos = centavos; v->confirmada = v->cancelada = 0;
                venda_em_sessao = nvendas++;
            }
        } else etapa = E_NEGADA;
        break;
    case E_MENU_ADM:
        if (buffer[0] == '1') {
            aprovar(0, "0000", "TESTE DE COMUNICACAO OK", NULL);
            campo_autorizacao[0] = campo_rede[0] = campo_bandeira[0] = 0;
        } else if (buffer[0] == '2') {
            copiar(texto_cliente, ultimo_cliente, sizeof texto_cliente); copiar(texto_loja, ultimo_loja, sizeof texto_loja);
            campo_nsu[0] = campo_autorizacao[0] = 0; indice_resultado = 0; etapa = E_RESULTADOS;
        } else if (buffer[0] == '3') etapa = E_NSU_ORIGINAL;
        break;
    case E_NSU_ORIGINAL:
        entrada(buffer, nsu_original, sizeof nsu_original);
        if (nsu_original[0]) etapa = E_VALOR_ORIGINAL;
        break;
    case E_VALOR_ORIGINAL: {
        long valor = ler_centavos(buffer);
        int achada = -1;
        for (int i = 0; i < nvendas; i++)
            if (vendas[i].confirmada && !vendas[i].cancelada && strcmp(vendas[i].nsu, nsu_original) == 0 && vendas[i].centavos == valor) achada = i;
        if (achada < 0) { etapa = E_NAO_ENCONTRADA; break; }
        vendas[achada].cancelada = 1;
        aprovar(valor, vendas[achada].cartao, "CANCELAMENTO", vendas[achada].nsu);
        break;
    }
    }
    resultado_pendente = -1;

    switch (etapa) {
    case E_MENU_VENDA:
        pedir(comando, tipo, minimo, maximo, buffer, tam, 21, -1, 1, 1, "1:Cartao de Credito;2:Cartao de Debito;3:Cheque;");
        resultado_pendente = E_MENU_VENDA; break;
    case E_CARTAO:
        pedir(comando, tipo, minimo, maximo, buffer, tam, 30, 512, 13, 19, "Forneca o numero do cartao");
        resultado_pendente = E_CARTAO; break;
    case E_CHEQUE:
        pedir(comando, tipo, minimo, maximo, buffer, tam, 31, -1, 1, 20, "Forneca o numero do cheque");
        resultado_pendente = E_CHEQUE; break;
    case E_MENU_ADM:
        pedir(comando, tipo, minimo, maximo, buffer, tam, 21, -1, 1, 1, "1:Teste de comunicacao;2:Reimpressao do ultimo comprovante;3:Cancelamento;");
        resultado_pendente = E_MENU_ADM; break;
    case E_NSU_ORIGINAL:
        pedir(comando, tipo, minimo, maximo, buffer, tam, 30, 516, 1, 12, "Forneca o NSU da transacao original");
        resultado_pendente = E_NSU_ORIGINAL; break;
    case E_VALOR_ORIGINAL:
        pedir(comando, tipo, minimo, maximo, buffer, tam, 34, 146, 1, 12, "Forneca o valor da transacao original");
        resultado_pendente = E_VALOR_ORIGINAL; break;
    case E_NEGADA:
        pedir(comando, tipo, minimo, maximo, buffer, tam, 3, -1, 0, 0, "Transacao negada: cartao invalido");
        etapa = E_FIM; retorno = 10000;
        pthread_mutex_unlock(&trava);
        return retorno;
    case E_NAO_ENCONTRADA:
        pedir(comando, tipo, minimo, maximo, buffer, tam, 3, -1, 0, 0, "Transacao original nao encontrada");
        etapa = E_FIM;
        pthread_mutex_unlock(&trava);
        return 10000;
    case E_PIX: {
        static const int pix[] = { 0, 50, 30, 0, 50 };
        if (indice_resultado < 5) {
            int c = pix[indice_resultado];
            pedir(comando, tipo, minimo, maximo, buffer, tam, c, c ? -1 : 107, 0, 20,
                  indice_resultado == 0 ? "00020126360014BR.GOV.BCB.PIX" : c == 30 ? "Pague com o QR code e tecle Enter" : "");
            indice_resultado++;
            break;
        }
        aprovar(centavos, "0000", "PIX", NULL);
    }
    /* fall through: the approved PIX's results */
    case E_RESULTADOS: {
        static const int campos[] = { 131, 132, 133, 135, 105, 121, 122 };
        const char *valores[] = { campo_rede, campo_bandeira, campo_nsu, campo_autorizacao, campo_data, texto_cliente, texto_loja };
        while (indice_resultado < 7 && !valores[indice_resultado][0]) indice_resultado++;
        if (indice_resultado < 7) {
            pedir(comando, tipo, minimo, maximo, buffer, tam, 0, campos[indice_resultado], 0, 0, valores[indice_resultado]);
            indice_resultado++;
        } else { etapa = -1; retorno = 0; }
        break;
    }
    case E_FIM:
        /* After the refusal message: declined (5) or original not found (11). */
        retorno = cartao[0] ? 5 : 11; etapa = -1; break;
    default:
        retorno = 0;
    }
    pthread_mutex_unlock(&trava);
    return retorno;
}

void FinalizaFuncaoSiTefInterativo(short confirma, const char *cupom, const char *data, const char *hora, const char *parametros)
{
    (void)cupom; (void)data; (void)hora; (void)parametros;
    pthread_mutex_lock(&trava);
    if (venda_em_sessao >= 0) {
        if (confirma) vendas[venda_em_sessao].confirmada = 1;
        else vendas[venda_em_sessao].cancelada = 1;
        venda_em_sessao = -1;
    }
    pthread_mutex_unlock(&trava);
}

int VerificaPresencaPinPad(void) { return configurado ? 1 : 0; }

int EscreveMensagemPermanentePinPad(const char *mensagem) { (void)mensagem; return configurado ? 0 : -1; }
