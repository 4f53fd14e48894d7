/* Coupon state of the fiscal printer stand-ins (see ecf_estado.h): what a printer keeps and
 * prints, written line by line to the file named by ECF_STANDIN_ARQUIVO so that a test can read
 * what was printed. ECF_STANDIN_DESLIGADA=1 turns the printer "off". */
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <ctype.h>
#include <time.h>
#include "ecf_estado.h"

EcfEstado ecf = { .relatorio = { [1] = "GERAL" } };
char ecf_aliquotas[16 * 5] = "1800,1200,0700";
const char ecf_cnpj[] = "00000000000191", ecf_ie[] = "ISENTO";

/* the 4-digit rate an item was sold under: a position of ecf_aliquotas as most drivers name it ("01",
 * "T01") or as Epson's does ("a", "Ta"), since the coupon state is the one printer of the process;
 * a rate as such ("1800", "T1800"); any other name cut to 4 characters */
void ecf_aliquota(const char *nome, char codigo[5])
{
    const char *d = nome + (toupper((unsigned char)nome[0]) == 'T');
    size_t n = strlen(d);
    int indice = 0;
    if (n == 1 && islower((unsigned char)*d)) indice = *d - 'a' + 1;
    else if (n && n <= 2 && strspn(d, "0123456789") == n) indice = atoi(d);
    if (indice >= 1 && 5 * (indice - 1) < (int)strlen(ecf_aliquotas)) snprintf(codigo, 5, "%.4s", ecf_aliquotas + 5 * (indice - 1));
    else snprintf(codigo, 5, "%.4s", n == 4 ? d : nome);
}

int ecf_ligada(void)
{
    const char *v = getenv("ECF_STANDIN_DESLIGADA");
    return !(v && *v && strcmp(v, "0") != 0);
}

/* one line into the file nome (its backslashes as slashes), ended by fim; -1 when it can't be opened */
static int escrever(const char *nome, const char *modo, const char *fim, const char *fmt, va_list ap)
{
    char n[1024];
    snprintf(n, sizeof n, "%s", nome);
    for (char *p = n; *p; p++) if (*p == '\\') *p = '/';
    FILE *f = fopen(n, modo);
    if (!f) return -1;
    vfprintf(f, fmt, ap);
    fputs(fim, f);
    fclose(f);
    return 0;
}

void ecf_registrar(const char *fmt, ...)
{
    const char *nome = getenv("ECF_STANDIN_ARQUIVO");
    if (!nome || !*nome) return;
    va_list ap;
    va_start(ap, fmt);
    escrever(nome, "a", "\n", fmt, ap);
    va_end(ap);
}

int ecf_escrever(const char *arquivo, int acrescentar, const char *fmt, ...)
{
    va_list ap;
    va_start(ap, fmt);
    int r = escrever(arquivo, acrescentar ? "a" : "w", "\r\n", fmt, ap);
    va_end(ap);
    return r;
}

static const char *real(long long milesimos)
{
    static char buf[4][40];
    static int i;
    char *b = buf[i++ & 3];
    long long c = (milesimos >= 0 ? milesimos + 5 : milesimos - 5) / 10;
    snprintf(b, 40, "%s%lld.%02lld", c < 0 ? "-" : "", llabs(c) / 100, llabs(c) % 100);
    return b;
}

long long ecf_valor(const char *texto, int casas)
{
    if (!texto) return 0;
    const char *sep = NULL;
    for (const char *p = texto; *p; p++) if (*p == ',' || *p == '.') sep = p;
    long long inteiro = 0, frac = 0;
    int nfrac = 0, negativo = 0;
    for (const char *p = texto; *p && (!sep || p < sep); p++) {
        if (*p == '-') negativo = 1;
        if (isdigit((unsigned char)*p)) inteiro = inteiro * 10 + (*p - '0');
    }
    if (sep) {
        for (const char *p = sep + 1; *p; p++)
            if (isdigit((unsigned char)*p) && nfrac < 3) { frac = frac * 10 + (*p - '0'); nfrac++; }
        while (nfrac < 3) { frac *= 10; nfrac++; }
        long long v = inteiro * 1000 + frac;
        return negativo ? -v : v;
    }
    long long v = inteiro;
    for (int k = casas; k < 3; k++) v *= 10;
    for (int k = 3; k < casas; k++) v /= 10;
    return negativo ? -v : v;
}

long long ecf_subtotal(void) { return ecf.total - ecf.desconto + ecf.acrescimo; }

void ecf_copiar(char *buffer, const char *texto)
{
    if (!buffer) return;
    size_t n = strlen(buffer), t = strlen(texto);
    if (t > n) t = n;
    memcpy(buffer, texto, t);
    buffer[t] = 0;
}

void ecf_numero(char *buffer, long long valor, int digitos)
{
    char b[40];
    snprintf(b, sizeof b, "%0*lld", digitos, valor);
    ecf_copiar(buffer, b);
}

void ecf_agora(char *buffer, const char *formato)
{
    char t[32];
    time_t s = time(NULL);
    strftime(t, sizeof t, formato, localtime(&s));
    ecf_copiar(buffer, t);
}

/* adds (sinal 1) or takes back (-1) the last coupon's items in the day's totals by their rate */
static void somar_itens(int sinal)
{
    for (int i = 1; i <= ecf.itens; i++) {
        if (ecf.item_cancelado[i]) continue;
        long long v = sinal * ecf.item_valor[i];
        const char *a = ecf.item_aliquota[i];
        switch (toupper((unsigned char)a[0])) {
        case 'F': ecf.dia.substituicao += v; continue;
        case 'I': ecf.dia.isento += v; continue;
        case 'N': ecf.dia.nao_tributado += v; continue;
        }
        int k = 0;
        while (k < ecf.dia.aliquotas && strcmp(ecf.dia.aliquota[k], a)) k++;
        if (k == ecf.dia.aliquotas) {
            if (k == 16) continue;
            snprintf(ecf.dia.aliquota[k], sizeof ecf.dia.aliquota[k], "%s", a);
            ecf.dia.aliquotas++;
        }
        ecf.dia.tributado[k] += v;
    }
}

static int documento_aberto(void)
{
    return ecf.cupom_aberto || ecf.relatorio_aberto || ecf.vinculado_aberto || ecf.nao_fiscal_aberto;
}

int ecf_abrir_cupom(const char *consumidor)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (ecf.cupom_aberto) return ECF_CUPOM_ABERTO;
    if (documento_aberto()) return ECF_DOCUMENTO_ABERTO;
    memset(ecf.item_cancelado, 0, sizeof ecf.item_cancelado);
    ecf.cupom_aberto = 1; ecf.totalizado = 0;
    ecf.itens = ecf.itens_cancelados = 0;
    ecf.total = ecf.desconto = ecf.acrescimo = ecf.pago = 0;
    ecf.coo++; ecf.ccf++;
    ecf_registrar("CUPOM ABERTO COO=%06d CCF=%06d CONSUMIDOR=%s", ecf.coo, ecf.ccf, consumidor ? consumidor : "");
    return ECF_OK;
}

int ecf_vender(const char *codigo, const char *descricao, const char *aliquota, long long quantidade, long long preco)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (!ecf.cupom_aberto) return ECF_CUPOM_FECHADO;
    if (ecf.totalizado) return ECF_TOTALIZADO;
    if (ecf.itens >= 999) return ECF_ITEM_INVALIDO;
    long long valor = (quantidade * preco + 500) / 1000;
    valor = (valor + 5) / 10 * 10;
    ecf.item_valor[++ecf.itens] = valor;
    snprintf(ecf.item_aliquota[ecf.itens], sizeof ecf.item_aliquota[0], "%s", aliquota ? aliquota : "");
    ecf.total += valor;
    ecf_registrar("ITEM %03d %s %s %s QTD=%lld.%03lld PRECO=%s TOTAL=%s", ecf.itens, codigo ? codigo : "",
                  descricao ? descricao : "", aliquota ? aliquota : "", quantidade / 1000, quantidade % 1000, real(preco), real(valor));
    return ECF_OK;
}

/* whether item *numero (0: the last, then set to its number) of the open coupon can still be changed */
static int item_valido(int *numero)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (!ecf.cupom_aberto) return ECF_CUPOM_FECHADO;
    if (ecf.totalizado) return ECF_TOTALIZADO;
    if (*numero == 0) *numero = ecf.itens;
    if (*numero < 1 || *numero > ecf.itens || ecf.item_cancelado[*numero]) return ECF_ITEM_INVALIDO;
    return ECF_OK;
}

int ecf_cancelar_item(int numero)
{
    int r = item_valido(&numero);
    if (r != ECF_OK) return r;
    ecf.item_cancelado[numero] = 1;
    ecf.itens_cancelados++;
    ecf.total -= ecf.item_valor[numero];
    ecf_registrar("ITEM %03d CANCELADO VALOR=%s", numero, real(ecf.item_valor[numero]));
    return ECF_OK;
}

int ecf_ajustar_item(int numero, long long valor)
{
    int r = item_valido(&numero);
    if (r != ECF_OK) return r;
    ecf.item_valor[numero] += valor;
    ecf.total += valor;
    ecf_registrar("ITEM %03d %s %s", numero, valor < 0 ? "DESCONTO" : "ACRESCIMO", real(llabs(valor)));
    return ECF_OK;
}

int ecf_totalizar(long long desconto, long long acrescimo)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (!ecf.cupom_aberto) return ECF_CUPOM_FECHADO;
    if (ecf.totalizado) return ECF_TOTALIZADO;
    if (ecf.itens == ecf.itens_cancelados) return ECF_SEM_ITEM;
    ecf.desconto = desconto; ecf.acrescimo = acrescimo; ecf.totalizado = 1;
    ecf_registrar("SUBTOTAL %s DESCONTO=%s ACRESCIMO=%s TOTAL=%s", real(ecf.total), real(desconto), real(acrescimo), real(ecf_subtotal()));
    return ECF_OK;
}

int ecf_pagar(const char *forma, long long valor)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (ecf.nao_fiscal_aberto) { ecf_registrar("PAGAMENTO %s %s", forma ? forma : "", real(valor)); return ECF_OK; }
    if (!ecf.cupom_aberto) return ECF_CUPOM_FECHADO;
    if (!ecf.totalizado) return ECF_NAO_TOTALIZADO;
    ecf.pago += valor;
    ecf_registrar("PAGAMENTO %s %s", forma ? forma : "", real(valor));
    return ECF_OK;
}

int ecf_fechar(const char *mensagem)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (!ecf.cupom_aberto) return ECF_CUPOM_FECHADO;
    if (!ecf.totalizado) return ECF_NAO_TOTALIZADO;
    if (ecf.pago < ecf_subtotal()) return ECF_PAGAMENTO_FALTA;
    if (mensagem && *mensagem) ecf_registrar("MENSAGEM %s", mensagem);
    ecf.grande_total += ecf_subtotal();
    ecf.venda_bruta_dia += ecf_subtotal();
    somar_itens(1);
    ecf.dia.desconto += ecf.desconto;
    ecf.dia.acrescimo += ecf.acrescimo;
    if (ecf.cupons < (int)(sizeof ecf.cupom / sizeof ecf.cupom[0])) {
        EcfCupom *c = &ecf.cupom[ecf.cupons++];
        c->coo = ecf.coo; c->ccf = ecf.ccf; c->total = ecf_subtotal();
        ecf_agora(memset(c->data, ' ', 8), "%Y%m%d");
    }
    ecf_registrar("CUPOM FECHADO COO=%06d CCF=%06d TOTAL=%s PAGO=%s TROCO=%s", ecf.coo, ecf.ccf,
                  real(ecf_subtotal()), real(ecf.pago), real(ecf.pago - ecf_subtotal()));
    ecf.cupom_aberto = ecf.totalizado = 0;
    ecf.ultimo_cancelado = 0;
    return ECF_OK;
}

int ecf_cancelar(void)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (ecf.cupom_aberto) {
        ecf_registrar("CUPOM CANCELADO COO=%06d CCF=%06d TOTAL=%s", ecf.coo, ecf.ccf, real(ecf_subtotal()));
        ecf.dia.cancelado += ecf_subtotal();
        ecf.cupom_aberto = ecf.totalizado = 0;
        ecf.ultimo_cancelado = 1;
        return ECF_OK;
    }
    if (ecf.ccf == 0 || ecf.ultimo_cancelado) return ECF_NADA_A_CANCELAR;
    /* the last coupon, already closed: its cancellation is a document of its own */
    ecf.coo++;
    ecf.grande_total -= ecf_subtotal();
    ecf.venda_bruta_dia -= ecf_subtotal();
    somar_itens(-1);
    ecf.dia.desconto -= ecf.desconto;
    ecf.dia.acrescimo -= ecf.acrescimo;
    ecf.dia.cancelado += ecf_subtotal();
    ecf_registrar("CUPOM CANCELADO COO=%06d CCF=%06d TOTAL=%s", ecf.coo, ecf.ccf, real(ecf_subtotal()));
    ecf.ultimo_cancelado = 1;
    return ECF_OK;
}

/* the index a driver gives as digits ("04", "4"), 0 for any other text */
static int indice(const char *texto)
{
    size_t n = texto ? strlen(texto) : 0;
    int i = n && strspn(texto, "0123456789") == n ? atoi(texto) : 0;
    return i < ECF_NOMES ? i : 0;
}

/* the index as given, followed by the name it has in tabela */
static const char *com_nome(char (*tabela)[18], const char *texto)
{
    static char b[64];
    const char *nome = tabela[indice(texto)];
    snprintf(b, sizeof b, "%s%s%s", texto ? texto : "", *nome ? " " : "", nome);
    return b;
}

int ecf_nomear(char (*tabela)[18], int indice, const char *nome)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    for (int i = 1; !indice && i < ECF_NOMES; i++) if (!strcmp(tabela[i], nome)) indice = i;
    for (int i = 1; !indice && i < ECF_NOMES; i++) if (!*tabela[i]) indice = i;
    if (indice < 1 || indice >= ECF_NOMES) return ECF_ITEM_INVALIDO;
    snprintf(tabela[indice], sizeof tabela[indice], "%s", nome);
    return ECF_OK;
}

int ecf_abrir_relatorio(const char *nome)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (ecf.cupom_aberto) return ECF_CUPOM_ABERTO;
    if (ecf.relatorio_aberto) return ECF_OK;
    if (documento_aberto()) return ECF_DOCUMENTO_ABERTO;
    ecf.relatorio_aberto = 1; ecf.coo++; ecf.gnf++; ecf.grg++; ecf.cer[indice(nome)]++;
    ecf_registrar("RELATORIO GERENCIAL %s COO=%06d GNF=%06d GRG=%06d", com_nome(ecf.relatorio, nome), ecf.coo, ecf.gnf, ecf.grg);
    return ECF_OK;
}

int ecf_linha_relatorio(const char *texto)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (!ecf.relatorio_aberto && !ecf.vinculado_aberto && ecf_abrir_relatorio("") != ECF_OK) return ECF_RELATORIO_FECHADO;
    ecf_registrar("LINHA %s", texto ? texto : "");
    return ECF_OK;
}

int ecf_fechar_relatorio(void)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (!ecf.relatorio_aberto) return ECF_RELATORIO_FECHADO;
    ecf.relatorio_aberto = 0;
    ecf_registrar("RELATORIO FECHADO COO=%06d", ecf.coo);
    return ECF_OK;
}

int ecf_abrir_vinculado(const char *forma, long long valor)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (documento_aberto()) return ECF_DOCUMENTO_ABERTO;
    ecf.vinculado_aberto = 1; ecf.coo++; ecf.gnf++; ecf.cdc++;
    ecf_registrar("VINCULADO %s %s COO=%06d CDC=%06d", forma ? forma : "", real(valor), ecf.coo, ecf.cdc);
    return ECF_OK;
}

int ecf_fechar_vinculado(void)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (!ecf.vinculado_aberto) return ECF_RELATORIO_FECHADO;
    ecf.vinculado_aberto = 0;
    ecf_registrar("VINCULADO FECHADO COO=%06d", ecf.coo);
    return ECF_OK;
}

int ecf_abrir_comprovante(void)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (documento_aberto()) return ECF_DOCUMENTO_ABERTO;
    ecf.nao_fiscal_aberto = 1; ecf.recebido = 0; ecf.coo++; ecf.gnf++;
    ecf_registrar("COMPROVANTE NAO FISCAL COO=%06d GNF=%06d", ecf.coo, ecf.gnf);
    return ECF_OK;
}

int ecf_receber(const char *totalizador, long long valor)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (!ecf.nao_fiscal_aberto) return ECF_RELATORIO_FECHADO;
    ecf.recebido += valor;
    ecf_registrar("RECEBIMENTO %s %s", com_nome(ecf.totalizador, totalizador), real(valor));
    return ECF_OK;
}

int ecf_fechar_comprovante(int cancelado)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (!ecf.nao_fiscal_aberto) return ECF_RELATORIO_FECHADO;
    ecf.nao_fiscal_aberto = 0;
    if (!cancelado) ecf.dia.nao_fiscal += ecf.recebido;
    ecf_registrar(cancelado ? "COMPROVANTE CANCELADO" : "COMPROVANTE FECHADO");
    return ECF_OK;
}

int ecf_programar_aliquota(const char *aliquota, int iss)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    size_t n = strlen(ecf_aliquotas);
    if (strlen(aliquota) != 4 || strstr(ecf_aliquotas, aliquota) || n + 6 > sizeof ecf_aliquotas) return ECF_ITEM_INVALIDO;
    sprintf(ecf_aliquotas + n, n ? ",%s" : "%s", aliquota);
    ecf_registrar("ALIQUOTA %s %s", aliquota, iss ? "ISS" : "ICMS");
    return ECF_OK;
}

int ecf_movimento(const char *tipo, const char *forma, long long valor)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (documento_aberto()) return ECF_DOCUMENTO_ABERTO;
    ecf.coo++; ecf.gnf++;
    ecf.dia.nao_fiscal += valor;
    ecf_registrar("%s %s %s COO=%06d GNF=%06d", tipo, forma ? forma : "", real(valor), ecf.coo, ecf.gnf);
    return ECF_OK;
}

int ecf_leitura_x(const char *arquivo)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (documento_aberto()) return ECF_DOCUMENTO_ABERTO;
    ecf.coo++; ecf.gnf++;
    char texto[512];
    snprintf(texto, sizeof texto, "LEITURA X COO=%06d GNF=%06d CRZ=%06d VENDA BRUTA=%s GT=%s",
             ecf.coo, ecf.gnf, ecf.crz, real(ecf.venda_bruta_dia), real(ecf.grande_total));
    ecf_registrar("%s", texto);
    if (arquivo && *arquivo && ecf_escrever(arquivo, 0, "%s", texto)) return ECF_DOCUMENTO_ABERTO;
    return ECF_OK;
}

int ecf_reducao_z(void)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    if (ecf.cupom_aberto) return ECF_CUPOM_ABERTO;
    ecf.coo++; ecf.crz++;
    ecf_registrar("REDUCAO Z COO=%06d CRZ=%06d VENDA BRUTA=%s GT=%s", ecf.coo, ecf.crz, real(ecf.venda_bruta_dia), real(ecf.grande_total));
    ecf.ultima_z = ecf.dia;
    ecf.ultima_z.venda_bruta = ecf.venda_bruta_dia;
    ecf.ultima_z.grande_total = ecf.grande_total;
    ecf.ultima_z.coo = ecf.coo; ecf.ultima_z.crz = ecf.crz; ecf.ultima_z.cro = ecf.cro;
    ecf_agora(memset(ecf.ultima_z.data, ' ', 8), "%Y%m%d");
    memset(&ecf.dia, 0, sizeof ecf.dia);
    ecf.venda_bruta_dia = 0;
    return ECF_OK;
}

int ecf_gaveta(void)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    ecf_registrar("GAVETA");
    return ECF_OK;
}

int ecf_texto(const char *texto)
{
    if (!ecf_ligada()) return ECF_DESLIGADA;
    ecf_registrar("TEXTO %s", texto ? texto : "");
    return ECF_OK;
}
