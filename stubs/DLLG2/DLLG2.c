/* Stand-in for the FiscNet/Urano fiscal printer driver DLLG2.dll (Mono loads it as libDLLG2.so), as
 * the FiscNet driver (033 Fiscal/FiscNet) calls it: a channel opened by DLLG2_IniciaDriver takes
 * named parameters (DLLG2_AdicionaParam), runs a command by name (DLLG2_ExecutaComando: 1 when the
 * printer answered, -1 when it does not) and then tells the device's error (DLLG2_ObtemCodErro,
 * DLLG2_ObtemNomeErro, DLLG2_ObtemCircunstancia) and the values read (DLLG2_Retorno). The coupon
 * state and the printed lines come from ../EcfEstado (written to $ECF_STANDIN_ARQUIVO;
 * ECF_STANDIN_DESLIGADA=1 turns the printer off). Strings come as char*, buffers the caller
 * presets; returned strings are malloc'd (the marshaller frees them). */
#define _GNU_SOURCE
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include "../EcfEstado/ecf_estado.h"

#define CANAIS 16
#define PARAMS 32

typedef struct {
    int aberto, cod_erro, nao_fiscal;
    char nome_erro[64], circunstancia[128];
    int nparams;
    char nome[PARAMS][64], valor[PARAMS][1024];
    int nretornos;
    char rnome[PARAMS][64], rvalor[PARAMS][4096];
    char mensagem[1024];
    char impressao[8192];
    size_t lido;
} Canal;

static Canal canais[CANAIS];

static Canal *canal(int c) { return c >= 0 && c < CANAIS && canais[c].aberto ? &canais[c] : NULL; }

static const char *param(Canal *k, const char *nome)
{
    for (int i = k->nparams - 1; i >= 0; i--) if (strcasecmp(k->nome[i], nome) == 0) return k->valor[i];
    return "";
}

static void retornar(Canal *k, const char *nome, const char *fmt, ...)
{
    if (k->nretornos >= PARAMS) return;
    va_list ap;
    va_start(ap, fmt);
    snprintf(k->rnome[k->nretornos], 64, "%s", nome);
    vsnprintf(k->rvalor[k->nretornos], 4096, fmt, ap);
    va_end(ap);
    k->nretornos++;
}

/* the device's answer: 0 done, else the error with its name and circumstance */
static void erro(Canal *k, int r)
{
    static const struct { int cod; const char *nome, *texto; } erros[] = {
        [ECF_CUPOM_ABERTO] = {2002, "ErroCMDCupomAberto", "Ja existe um cupom fiscal aberto"},
        [ECF_CUPOM_FECHADO] = {2003, "ErroCMDCupomFechado", "Nao ha cupom fiscal aberto"},
        [ECF_SEM_ITEM] = {2004, "ErroCMDSemItem", "Cupom sem item vendido"},
        [ECF_NAO_TOTALIZADO] = {2005, "ErroCMDForaDeSequencia", "Pagamento antes do fim dos itens"},
        [ECF_TOTALIZADO] = {2005, "ErroCMDForaDeSequencia", "Cupom ja em fase de pagamento"},
        [ECF_PAGAMENTO_FALTA] = {2006, "ErroCMDPagamentoIncompleto", "Total nao pago"},
        [ECF_ITEM_INVALIDO] = {2007, "ErroCMDItemInexistente", "Item inexistente ou ja cancelado"},
        [ECF_RELATORIO_FECHADO] = {2008, "ErroCMDDocumentoFechado", "Nao ha documento aberto"},
        [ECF_DOCUMENTO_ABERTO] = {2009, "ErroCMDDocumentoAberto", "Existe outro documento aberto"},
        [ECF_NADA_A_CANCELAR] = {2010, "ErroCMDNadaACancelar", "Nao ha documento a cancelar"},
    };
    k->cod_erro = 0; k->nome_erro[0] = k->circunstancia[0] = 0;
    if (r == ECF_OK) return;
    k->cod_erro = erros[r].cod;
    snprintf(k->nome_erro, sizeof k->nome_erro, "%s", erros[r].nome);
    snprintf(k->circunstancia, sizeof k->circunstancia, "%s", erros[r].texto);
}

static long long valor(Canal *k, const char *nome) { return ecf_valor(param(k, nome), 0); }

static const char *forma(int codigo)
{
    static char b[16];
    if (codigo == -2) return "Dinheiro";
    snprintf(b, sizeof b, "%02d", codigo);
    return b;
}

static void data_hora(Canal *k, const char *nome, const char *formato)
{
    char b[32];
    time_t t = time(NULL);
    strftime(b, sizeof b, formato, localtime(&t));
    retornar(k, nome, "%s", b);
}

static const char *sem_quebra(const char *texto)
{
    static char b[1024];
    snprintf(b, sizeof b, "%s", texto);
    for (size_t n = strlen(b); n && (b[n - 1] == '\r' || b[n - 1] == '\n'); n--) b[n - 1] = 0;
    return b;
}

static int linhas(const char *texto)
{
    char b[1024], *salvo;
    snprintf(b, sizeof b, "%s", texto);
    for (char *l = strtok_r(b, "\r\n", &salvo); l; l = strtok_r(NULL, "\r\n", &salvo)) {
        int r = ecf_linha_relatorio(l);
        if (r != ECF_OK) return r;
    }
    return ECF_OK;
}

static int executar(Canal *k, const char *c)
{
    if (!strcmp(c, "AbreCupomFiscal")) { k->mensagem[0] = 0; return ecf_abrir_cupom(""); }
    if (!strcmp(c, "VendeItem")) {
        int a = atoi(param(k, "CodAliquota"));
        char aliquota[8];
        snprintf(aliquota, sizeof aliquota, "%s", a == -2 ? "FF" : a == -3 ? "II" : a == -4 ? "NN" : param(k, "CodAliquota"));
        return ecf_vender(param(k, "CodProduto"), param(k, "NomeProduto"), aliquota, valor(k, "Quantidade"), valor(k, "PrecoUnitario"));
    }
    if (!strcmp(c, "AcresceSubtotal")) {
        if (k->nao_fiscal) return ECF_OK;
        long long v = valor(k, "ValorAcrescimo");
        return ecf_totalizar(v < 0 ? -v : 0, v > 0 ? v : 0);
    }
    if (!strcmp(c, "AcresceItemFiscal")) {
        if (!ecf.cupom_aberto) return ECF_CUPOM_FECHADO;
        ecf_registrar("ITEM %03d ACRESCIMO %s", ecf.itens, param(k, "ValorAcrescimo"));
        return ECF_OK;
    }
    if (!strcmp(c, "CancelaItemFiscal")) return ecf_cancelar_item(atoi(param(k, "NumItem")));
    if (!strcmp(c, "PagaCupom")) {
        /* the first payment ends the items: the subtotal goes without discount when none was given */
        if (ecf.cupom_aberto && !ecf.totalizado) {
            int r = ecf_totalizar(0, 0);
            if (r != ECF_OK) return r;
        }
        return ecf_pagar(forma(atoi(param(k, "CodMeioPagamento"))), valor(k, "Valor"));
    }
    if (!strcmp(c, "ImprimeTexto")) {
        if (ecf.cupom_aberto) {
            snprintf(k->mensagem + strlen(k->mensagem), sizeof k->mensagem - strlen(k->mensagem), "%s", param(k, "TextoLivre"));
            return ECF_OK;
        }
        if (!ecf.relatorio_aberto && !ecf.vinculado_aberto) return ECF_RELATORIO_FECHADO;
        return linhas(param(k, "TextoLivre"));
    }
    if (!strcmp(c, "IdentificaConsumidor")) {
        if (!ecf.cupom_aberto) return ECF_CUPOM_FECHADO;
        ecf_registrar("CONSUMIDOR %s %s %s", param(k, "IdConsumidor"), param(k, "NomeConsumidor"), param(k, "EnderecoConsumidor"));
        return ECF_OK;
    }
    if (!strcmp(c, "EncerraDocumento")) {
        if (ecf.cupom_aberto) return ecf_fechar(sem_quebra(k->mensagem));
        if (ecf.relatorio_aberto) return ecf_fechar_relatorio();
        if (ecf.vinculado_aberto) return ecf_fechar_vinculado();
        if (k->nao_fiscal) { k->nao_fiscal = 0; return ECF_OK; }
        return ECF_RELATORIO_FECHADO;
    }
    if (!strcmp(c, "CancelaCupom")) return ecf_cancelar();
    if (!strcmp(c, "AbreGerencial")) return ecf_abrir_relatorio(param(k, "CodGerencial"));
    if (!strcmp(c, "AbreCreditoDebito")) return ecf_abrir_vinculado(forma(atoi(param(k, "CodMeioPagamento"))), valor(k, "Valor"));
    if (!strcmp(c, "AbreCupomNaoFiscal")) {
        if (ecf.cupom_aberto || ecf.relatorio_aberto || ecf.vinculado_aberto) return ECF_DOCUMENTO_ABERTO;
        k->nao_fiscal = 1;
        return ECF_OK;
    }
    if (!strcmp(c, "EmiteItemNaoFiscal")) {
        if (!k->nao_fiscal) return ECF_RELATORIO_FECHADO;
        return ecf_movimento(atoi(param(k, "CodNaoFiscal")) == 1 ? "SANGRIA" : "SUPRIMENTO", "Dinheiro", valor(k, "Valor"));
    }
    if (!strcmp(c, "AbreGaveta")) return ecf_gaveta();
    if (!strcmp(c, "AvancaPapel")) return ECF_OK;
    if (!strcmp(c, "EmiteLeituraX")) return ecf_leitura_x(NULL);
    if (!strcmp(c, "EmiteReducaoZ")) return ecf_reducao_z();
    if (!strcmp(c, "EmiteLeituraMF") || !strcmp(c, "EmiteLeituraFitaDetalhe")) {
        const char *tipo = c[11] == 'M' ? "MEMORIA FISCAL" : "ESPELHO MFD";
        snprintf(k->impressao, sizeof k->impressao, "%s COO=%06d CRZ=%06d GT=%lld\n", tipo, ecf.coo, ecf.crz, ecf.grande_total / 10);
        k->lido = strcasecmp(param(k, "Destino"), "S") == 0 ? 0 : strlen(k->impressao);
        ecf_registrar("%s %s", tipo, k->lido ? "IMPRESSA" : "PARA ARQUIVO");
        return ECF_OK;
    }
    if (!strcmp(c, "LeImpressao")) {
        char parte[4000];
        size_t n = strlen(k->impressao + k->lido);
        if (n > sizeof parte - 1) n = sizeof parte - 1;
        memcpy(parte, k->impressao + k->lido, n);
        parte[n] = 0;
        k->lido += n;
        retornar(k, "TextoImpressao", "%s", parte);
        return ECF_OK;
    }
    if (!strcmp(c, "LeInteiro")) {
        const char *n = param(k, "NomeInteiro");
        int v;
        if (!strcasecmp(n, "Indicadores")) v = ecf.cupom_aberto ? 15424 : 15360;
        else if (!strcasecmp(n, "COO")) v = ecf.coo;
        else if (!strcasecmp(n, "CCF")) v = ecf.ccf;
        else if (!strcasecmp(n, "GNF")) v = ecf.gnf;
        else if (!strcasecmp(n, "GRG")) v = ecf.grg;
        else if (!strcasecmp(n, "CDC")) v = ecf.cdc;
        else if (!strcasecmp(n, "CRZ")) v = ecf.crz;
        else if (!strcasecmp(n, "CRO")) v = ecf.cro;
        else if (!strncasecmp(n, "CER[", 4)) v = 0;
        else { k->cod_erro = 2001; strcpy(k->nome_erro, "ErroCMDParametroInvalido"); snprintf(k->circunstancia, sizeof k->circunstancia, "Inteiro desconhecido: %s", n); return -1; }
        retornar(k, "ValorInteiro", "%d", v);
        return ECF_OK;
    }
    if (!strcmp(c, "LeTexto")) {
        const char *n = param(k, "NomeTexto");
        retornar(k, "ValorTexto", "%s", !strcasecmp(n, "CNPJ") ? "00.000.000/0001-91" : !strcasecmp(n, "IE") ? "ISENTO"
                 : !strcasecmp(n, "Marca") ? "URANO" : !strcasecmp(n, "Modelo") ? "ZPM/1EFC" : !strcasecmp(n, "NumeroSerieECF") ? "UR000000000000000001"
                 : !strcasecmp(n, "TipoECF") ? "ECF-IF" : !strcasecmp(n, "VersaoSW") ? "01.00.00" : "");
        return ECF_OK;
    }
    if (!strcmp(c, "LeData")) { data_hora(k, "ValorData", "%d/%m/%Y"); return ECF_OK; }
    if (!strcmp(c, "LeHora")) { data_hora(k, "ValorHora", "%H:%M:%S"); return ECF_OK; }
    if (!strcmp(c, "LeMoeda")) {
        long long v = strcasecmp(param(k, "NomeDadoMonetario"), "GT") == 0 ? ecf.grande_total : ecf_subtotal();
        retornar(k, "ValorMoeda", "%lld,%02lld", v / 1000, v % 1000 / 10);
        return ECF_OK;
    }
    k->cod_erro = 2000; strcpy(k->nome_erro, "ErroCMDInexistente");
    snprintf(k->circunstancia, sizeof k->circunstancia, "Comando inexistente: %s", c);
    return -1;
}

int DLLG2_IniciaDriver(const char *porta, const char *paridade)
{
    if (!ecf_ligada()) return -1;
    for (int c = 1; c < CANAIS; c++)
        if (!canais[c].aberto) { memset(&canais[c], 0, sizeof canais[c]); canais[c].aberto = 1; return c; }
    return -1;
}
int DLLG2_EncerraDriver(int c) { Canal *k = canal(c); if (!k) return -1; k->aberto = 0; return 0; }
void DLLG2_DefineTimeout(int c, int segundos) { }
void DLLG2_LimpaParams(int c) { Canal *k = canal(c); if (k) k->nparams = 0; }
void DLLG2_AdicionaParam(int c, const char *nome, const char *valor, int tipo)
{
    Canal *k = canal(c);
    if (!k || k->nparams >= PARAMS) return;
    snprintf(k->nome[k->nparams], 64, "%s", nome ? nome : "");
    snprintf(k->valor[k->nparams], 1024, "%s", valor ? valor : "");
    k->nparams++;
}
int DLLG2_ExecutaComando(int c, const char *comando)
{
    Canal *k = canal(c);
    if (!k || !ecf_ligada()) return -1;
    k->nretornos = 0;
    int r = executar(k, comando ? comando : "");
    if (r >= 0) erro(k, r);
    return 1;
}
int DLLG2_ObtemCodErro(int c) { Canal *k = canal(c); return k ? k->cod_erro : -1; }
char *DLLG2_ObtemNomeErro(int c, char *buffer, int tamanho) { Canal *k = canal(c); return strdup(k ? k->nome_erro : "ErroCanalInvalido"); }
char *DLLG2_ObtemCircunstancia(int c, char *buffer, int tamanho)
{
    Canal *k = canal(c);
    return strdup(!ecf_ligada() ? "Impressora nao responde" : k ? k->circunstancia : "Canal invalido");
}
int DLLG2_Retorno(int c, int indice, char *nome, int tamNome, char *valor, int tamValor)
{
    Canal *k = canal(c);
    if (!k) return -1;
    for (int i = 0; i < k->nretornos; i++)
        if (nome && strcasecmp(k->rnome[i], nome) == 0) {
            if (!valor) return 1;
            size_t n = strlen(valor), t = strlen(k->rvalor[i]);
            if (tamValor > 0 && (size_t)tamValor < n) n = tamValor;
            if (t == 0 && n > 0) { valor[0] = 0; return 1; }
            if (t >= n) t = n ? n - 1 : 0;
            memcpy(valor, k->rvalor[i], t);
            valor[t] = 0;
            return 1;
        }
    return -1;
}
char *DadosUltimaReducaoZ(void)
{
    char b[256];
    snprintf(b, sizeof b, "CRZ=%06d COO=%06d GT=%lld VENDABRUTA=%lld", ecf.crz, ecf.coo, ecf.grande_total / 10, ecf.venda_bruta_dia / 10);
    return strdup(b);
}
