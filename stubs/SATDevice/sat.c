/*
 * Stand-in for the SAT CF-e fiscal device and its driver library (the 14 standard SAT library
 * functions), which can't be had here, and for the MF-e (Ceara) device's libraries. Built once and
 * copied under each library name 023's adapters load (Mono maps "X.dll" to libX.so beside the
 * assembly): libSAT.so (SAT_DLL_Emulador32), libdllsat.so (Dimep/Elgin), libBemaSAT.so,
 * libdllsatcontrolid.so, libdllsatepson32.so, libdllsattanca32.so, libIntegrador.so (MFE_DLL_Elgin32)
 * and libmfe.so (MFE_DLL_ConexaoDireta). The MF-e names (AtivarMFe, ConsultarMFe, BloquearMFe,
 * DesbloquearMFe, AtualizarSoftwareMFe) are other entry points onto the same functions; the
 * integrator's EnviarDadosVenda passes a fourth argument (the document number) that is not read.
 * Each library file keeps one device in memory: activation code
 * (SAT_STANDIN_CODIGO_ATIVACAO, default 00000000), the last sale, a CF-e counter, the network
 * settings and a log. Replies are the pipe-separated text SATComunicacaoController reads. A sale
 * is checked (activation code, items, rounding rule, totals, payments) and answered with a CF-e
 * built from the sale XML it was given (key, number, date, totals); a rejected sale answers
 * 06010 with the rejection code. Signatures are not real (base64 of the signed data).
 */
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <pthread.h>

typedef struct { char *p; size_t n, cap; } sb;

static void sb_addn(sb *b, const char *s, size_t n)
{
    if (b->n + n + 1 > b->cap) {
        b->cap = (b->n + n + 1) * 2;
        b->p = realloc(b->p, b->cap);
    }
    memcpy(b->p + b->n, s, n);
    b->n += n;
    b->p[b->n] = 0;
}
static void sb_add(sb *b, const char *s) { if (s) sb_addn(b, s, strlen(s)); }
static void sb_printf(sb *b, const char *fmt, ...)
{
    char tmp[2048];
    va_list ap;
    va_start(ap, fmt);
    vsnprintf(tmp, sizeof tmp, fmt, ap);
    va_end(ap);
    sb_add(b, tmp);
}

/* ---- device state ---- */
static pthread_mutex_t trava = PTHREAD_MUTEX_INITIALIZER;
static char codigo[64];
static int bloqueado;
static long ncfe;
static const char *nserie = "900004019";
static char cnpj_contribuinte[32];
static int cuf = 35;
static char tipo_lan[16] = "DHCP", lan_ip[32] = "127.0.0.1", lan_mask[32] = "255.0.0.0", lan_gw[32] = "127.0.0.1",
            lan_dns1[32] = "127.0.0.1", lan_dns2[32] = "127.0.0.1";
static char ultimo_emit[32], ultimo_dh[16];
static sb log_sat;
/* last sale, for CancelarUltimaVenda */
static char uv_chave[64], uv_total[32], uv_doc[32], uv_demi[16], uv_hemi[16], uv_emit[32];
static sb uv_dest;
static int uv_existe, uv_cancelada;
/* replies, kept by session for ConsultarNumeroSessao; a ring so a pointer stays valid a while */
#define NRESP 32
static char *respostas[NRESP];
static int sessoes[NRESP], proxima;

static void agora(char *data, char *hora, char *ts);

static void iniciar(void)
{
    if (codigo[0]) return;
    srand((unsigned)time(NULL));
    const char *c = getenv("SAT_STANDIN_CODIGO_ATIVACAO");
    snprintf(codigo, sizeof codigo, "%s", c && *c ? c : "00000000");
    /* until its first CF-e, the status reports the device's start as the last one's time */
    agora(NULL, NULL, ultimo_dh);
}

static void agora(char *data, char *hora, char *ts)
{
    time_t t = time(NULL);
    struct tm tm;
    localtime_r(&t, &tm);
    if (data) strftime(data, 9, "%Y%m%d", &tm);
    if (hora) strftime(hora, 7, "%H%M%S", &tm);
    if (ts) strftime(ts, 15, "%Y%m%d%H%M%S", &tm);
}

static void registrar_log(const char *tipo, const char *msg)
{
    char ts[16];
    agora(NULL, NULL, ts);
    sb_printf(&log_sat, "%s|E|%s|%s\n", ts, tipo, msg);
}

static const char *responder(int sessao, sb *b)
{
    free(respostas[proxima]);
    respostas[proxima] = b->p;
    sessoes[proxima] = sessao;
    const char *r = respostas[proxima];
    proxima = (proxima + 1) % NRESP;
    return r;
}

static const char *resposta(int sessao, const char *fmt, ...)
{
    sb b = {0};
    char tmp[4096];
    va_list ap;
    va_start(ap, fmt);
    vsnprintf(tmp, sizeof tmp, fmt, ap);
    va_end(ap);
    sb_printf(&b, "%d|%s", sessao, tmp);
    return responder(sessao, &b);
}

/* ---- XML and numbers ---- */

/* First element <tag ...>...</tag> (or <tag/>) in [s, fim): whole element in ini and len_el, content
   in cont and len_cont. Returns 0 when absent. */
static int elemento(const char *s, const char *fim, const char *tag, const char **ini, size_t *len_el,
                    const char **cont, size_t *len_cont)
{
    size_t lt = strlen(tag);
    for (const char *p = s; p && p < fim; p++) {
        p = memchr(p, '<', fim - p);
        if (!p) return 0;
        if ((size_t)(fim - p) <= lt + 1 || strncmp(p + 1, tag, lt) != 0) continue;
        char c = p[1 + lt];
        if (c != '>' && c != ' ' && c != '/') continue;
        const char *gt = memchr(p, '>', fim - p);
        if (!gt) return 0;
        if (gt[-1] == '/') {
            if (ini) *ini = p;
            if (len_el) *len_el = gt + 1 - p;
            if (cont) *cont = gt;
            if (len_cont) *len_cont = 0;
            return 1;
        }
        char fecha[64];
        snprintf(fecha, sizeof fecha, "</%s>", tag);
        const char *f = strstr(gt, fecha);
        if (!f || f > fim) return 0;
        if (ini) *ini = p;
        if (len_el) *len_el = f + strlen(fecha) - p;
        if (cont) *cont = gt + 1;
        if (len_cont) *len_cont = f - (gt + 1);
        return 1;
    }
    return 0;
}

static void texto(const char *s, const char *fim, const char *tag, char *dest, size_t max)
{
    const char *c;
    size_t n;
    dest[0] = 0;
    if (elemento(s, fim, tag, NULL, NULL, &c, &n)) {
        if (n >= max) n = max - 1;
        memcpy(dest, c, n);
        dest[n] = 0;
    }
}

/* "12.5" with escala 2 gives 1250 (further decimals are dropped); -1 when it is not a plain
   non-negative number. */
static long long decimal(const char *s, int escala)
{
    long long v = 0;
    int casas = -1, digitos = 0;
    for (; *s; s++) {
        if (*s == '.' && casas < 0) { casas = 0; continue; }
        if (*s < '0' || *s > '9') return -1;
        digitos++;
        if (casas >= escala) continue;
        v = v * 10 + (*s - '0');
        if (casas >= 0) casas++;
    }
    if (!digitos) return -1;
    for (casas = casas < 0 ? 0 : casas; casas < escala; casas++) v *= 10;
    return v;
}

static void valor(long long centavos, char *dest)
{
    sprintf(dest, "%s%lld.%02lld", centavos < 0 ? "-" : "", llabs(centavos) / 100, llabs(centavos) % 100);
}

static const char b64[] = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/";
static void base64(const char *s, size_t n, sb *out)
{
    for (size_t i = 0; i < n; i += 3) {
        unsigned v = (unsigned char)s[i] << 16 | (i + 1 < n ? (unsigned char)s[i + 1] << 8 : 0) |
                     (i + 2 < n ? (unsigned char)s[i + 2] : 0);
        char q[4] = {b64[v >> 18 & 63], b64[v >> 12 & 63], i + 1 < n ? b64[v >> 6 & 63] : '=', i + 2 < n ? b64[v & 63] : '='};
        sb_addn(out, q, 4);
    }
}

/* 44-digit access key: cUF, AAMM, CNPJ, model 59, serial, CF-e number, random code, check digit */
static void gerar_chave(const char *data, const char *cnpj, long numero, char *chave, char *cnf)
{
    sprintf(cnf, "%06d", rand() % 1000000);
    sprintf(chave, "%02d%.4s%014lld59%s%06ld%s", cuf, data + 2, atoll(cnpj), nserie, numero, cnf);
    int soma = 0, peso = 2;
    for (int i = 42; i >= 0; i--) {
        soma += (chave[i] - '0') * peso;
        peso = peso == 9 ? 2 : peso + 1;
    }
    int dv = 11 - soma % 11;
    sprintf(chave + 43, "%d", dv >= 10 ? 0 : dv);
}

static void assinatura(const char *chave, const char *data, const char *hora, const char *total, const char *doc, sb *out)
{
    sb d = {0};
    sb_printf(&d, "%s|%s%s|%s|%s", chave, data, hora, total, doc);
    base64(d.p, d.n, out);
    free(d.p);
}

/* Checks the sale and builds the CF-e. Returns NULL with *rejeicao set when rejected. */
static char *montar_cfe(const char *xml, int teste, char *rejeicao, char *chave_out, char *total_out, char *doc_out,
                        char *ts_out)
{
    const char *inf, *ic;
    size_t nl, icn;
    if (!xml || !elemento(xml, xml + strlen(xml), "infCFe", &inf, &nl, &ic, &icn)) { strcpy(rejeicao, "1999"); return NULL; }
    const char *fim = ic + icn;

    char cnpj_sh[32], sign[1024], caixa[8], cnpj[32], ie[32], im[32], rat[4], doc[32] = "";
    const char *ide, *idc, *emc; size_t iden, idcn, emcn;
    if (!elemento(ic, fim, "ide", &ide, &iden, &idc, &idcn) || !elemento(ic, fim, "emit", NULL, NULL, &emc, &emcn)) {
        strcpy(rejeicao, "1999");
        return NULL;
    }
    texto(idc, idc + idcn, "CNPJ", cnpj_sh, sizeof cnpj_sh);
    texto(idc, idc + idcn, "signAC", sign, sizeof sign);
    texto(idc, idc + idcn, "numeroCaixa", caixa, sizeof caixa);
    texto(emc, emc + emcn, "CNPJ", cnpj, sizeof cnpj);
    texto(emc, emc + emcn, "IE", ie, sizeof ie);
    texto(emc, emc + emcn, "IM", im, sizeof im);
    texto(emc, emc + emcn, "indRatISSQN", rat, sizeof rat);
    if (strlen(cnpj_sh) != 14) { strcpy(rejeicao, "1224"); return NULL; }

    const char *dest, *dc; size_t destn = 0, dcn = 0;
    if (elemento(ic, fim, "dest", &dest, &destn, &dc, &dcn)) {
        texto(dc, dc + dcn, "CPF", doc, sizeof doc);
        if (!doc[0]) texto(dc, dc + dcn, "CNPJ", doc, sizeof doc);
    }

    /* items */
    sb dets = {0};
    long long soma_prod = 0, soma_desc = 0, soma_outro = 0;
    int itens = 0;
    const char *p = ic, *det, *detc; size_t detn, detcn;
    while (elemento(p, fim, "det", &det, &detn, &detc, &detcn)) {
        char q[32], u[32], regra[8], vd[32], vo[32];
        texto(detc, detc + detcn, "qCom", q, sizeof q);
        texto(detc, detc + detcn, "vUnCom", u, sizeof u);
        texto(detc, detc + detcn, "indRegra", regra, sizeof regra);
        texto(detc, detc + detcn, "vDesc", vd, sizeof vd);
        texto(detc, detc + detcn, "vOutro", vo, sizeof vo);
        long long lq = decimal(q, 4), lu = decimal(u, 3), ld = vd[0] ? decimal(vd, 2) : 0, lo = vo[0] ? decimal(vo, 2) : 0;
        if (lq <= 0) { strcpy(rejeicao, "1464"); free(dets.p); return NULL; }
        if (lu < 0) { strcpy(rejeicao, "1465"); free(dets.p); return NULL; }
        if (strcmp(regra, "A") && strcmp(regra, "T")) { strcpy(rejeicao, "1467"); free(dets.p); return NULL; }
        if (ld < 0) { strcpy(rejeicao, "1468"); free(dets.p); return NULL; }
        if (lo < 0) { strcpy(rejeicao, "1469"); free(dets.p); return NULL; }
        long long bruto = lq * lu; /* 7 decimals */
        long long vprod = regra[0] == 'A' ? (bruto + 50000) / 100000 : bruto / 100000;
        char svprod[32], svitem[32];
        valor(vprod, svprod);
        valor(vprod - ld + lo, svitem);
        soma_prod += vprod; soma_desc += ld; soma_outro += lo;
        itens++;

        /* copy the item, adding vProd after vUnCom and vItem at the end of prod */
        const char *a = strstr(det, "</vUnCom>"), *b = strstr(det, "</prod>");
        if (!a || !b || b > det + detn) { strcpy(rejeicao, "1465"); free(dets.p); return NULL; }
        a += strlen("</vUnCom>");
        sb_addn(&dets, det, a - det);
        sb_printf(&dets, "<vProd>%s</vProd>", svprod);
        sb_addn(&dets, a, b - a);
        sb_printf(&dets, "<vItem>%s</vItem>", svitem);
        sb_addn(&dets, b, det + detn - b);
        p = det + detn;
    }
    if (!itens) { strcpy(rejeicao, "1999"); free(dets.p); return NULL; }

    /* totals */
    const char *dae = NULL, *lei = NULL; size_t daen = 0, lein = 0;
    char sub[32];
    long long desc_sub = 0, acres_sub = 0;
    const char *tc; size_t tcn;
    if (elemento(ic, fim, "total", NULL, NULL, &tc, &tcn)) {
        if (elemento(tc, tc + tcn, "DescAcrEntr", &dae, &daen, NULL, NULL)) {
            texto(dae, dae + daen, "vDescSubtot", sub, sizeof sub);
            if (sub[0] && (desc_sub = decimal(sub, 2)) < 0) { strcpy(rejeicao, "1073"); free(dets.p); return NULL; }
            texto(dae, dae + daen, "vAcresSubtot", sub, sizeof sub);
            if (sub[0] && (acres_sub = decimal(sub, 2)) < 0) { strcpy(rejeicao, "1074"); free(dets.p); return NULL; }
        }
        elemento(tc, tc + tcn, "vCFeLei12741", &lei, &lein, NULL, NULL);
    }
    long long total = soma_prod - soma_desc + soma_outro - desc_sub + acres_sub;
    if (total < 0) { strcpy(rejeicao, "1998"); free(dets.p); return NULL; }

    /* payments */
    const char *pg, *pgc; size_t pgn, pgcn;
    long long pago = 0;
    int meios = 0;
    if (elemento(ic, fim, "pgto", &pg, &pgn, &pgc, &pgcn)) {
        const char *m = pgc, *mp, *mpc; size_t mpn, mpcn;
        while (elemento(m, pgc + pgcn, "MP", &mp, &mpn, &mpc, &mpcn)) {
            char cmp[8], vmp[32];
            texto(mpc, mpc + mpcn, "cMP", cmp, sizeof cmp);
            texto(mpc, mpc + mpcn, "vMP", vmp, sizeof vmp);
            int c = atoi(cmp);
            if (strlen(cmp) != 2 || c < 1 || (c > 5 && c < 10) || (c > 19 && c != 99)) { strcpy(rejeicao, "1527"); free(dets.p); return NULL; }
            long long v = decimal(vmp, 2);
            if (v <= 0) { strcpy(rejeicao, "1528"); free(dets.p); return NULL; }
            pago += v;
            meios++;
            m = mp + mpn;
        }
    }
    if (!meios) { strcpy(rejeicao, "1527"); free(dets.p); return NULL; }
    if (pago < total) { strcpy(rejeicao, "1408"); free(dets.p); return NULL; }

    /* the CF-e */
    char data[16], hora[16], ts[16], chave[64], cnf[8], stotal[32], s[32];
    agora(data, hora, ts);
    long numero = teste ? 0 : ++ncfe;
    gerar_chave(data, cnpj, numero, chave, cnf);
    valor(total, stotal);

    sb qr = {0}, x = {0};
    assinatura(chave, data, hora, stotal, doc, &qr);
    sb_printf(&x, "<?xml version=\"1.0\" encoding=\"UTF-8\"?><CFe><infCFe Id=\"CFe%s\" versao=\"0.08\" versaoDadosEnt=\"0.08\" versaoSB=\"010000\">", chave);
    sb_printf(&x, "<ide><cUF>%d</cUF><cNF>%s</cNF><mod>59</mod><nserieSAT>%s</nserieSAT><nCFe>%06ld</nCFe><dEmi>%s</dEmi><hEmi>%s</hEmi><cDV>%c</cDV><tpAmb>2</tpAmb><CNPJ>%s</CNPJ><signAC>%s</signAC><assinaturaQRCODE>%s</assinaturaQRCODE><numeroCaixa>%s</numeroCaixa></ide>",
              cuf, cnf, nserie, numero, data, hora, chave[43], cnpj_sh, sign, qr.p, caixa);
    sb_printf(&x, "<emit><CNPJ>%s</CNPJ><xNome></xNome><xFant></xFant><enderEmit><xLgr></xLgr><nro></nro><xCpl></xCpl><xBairro></xBairro><xMun></xMun><CEP></CEP></enderEmit><IE>%s</IE>", cnpj, ie);
    if (im[0]) sb_printf(&x, "<IM>%s</IM>", im);
    sb_printf(&x, "<cRegTrib>3</cRegTrib><indRatISSQN>%s</indRatISSQN></emit>", rat[0] ? rat : "N");
    if (destn) sb_addn(&x, dest, destn); else sb_add(&x, "<dest/>");
    const char *ent; size_t entn;
    if (elemento(ic, fim, "entrega", &ent, &entn, NULL, NULL)) sb_addn(&x, ent, entn);
    sb_add(&x, dets.p);
    sb_add(&x, "<total><ICMSTot><vICMS>0.00</vICMS>");
    valor(soma_prod, s); sb_printf(&x, "<vProd>%s</vProd>", s);
    valor(soma_desc, s); sb_printf(&x, "<vDesc>%s</vDesc><vPIS>0.00</vPIS><vCOFINS>0.00</vCOFINS><vPISST>0.00</vPISST><vCOFINSST>0.00</vCOFINSST>", s);
    valor(soma_outro, s); sb_printf(&x, "<vOutro>%s</vOutro></ICMSTot><vCFe>%s</vCFe>", s, stotal);
    if (dae) sb_addn(&x, dae, daen);
    if (lei) sb_addn(&x, lei, lein);
    sb_add(&x, "</total><pgto>");
    sb_addn(&x, pgc, pgcn);
    valor(pago - total, s); sb_printf(&x, "<vTroco>%s</vTroco></pgto>", s);
    const char *ad; size_t adn;
    if (elemento(ic, fim, "infAdic", &ad, &adn, NULL, NULL)) sb_addn(&x, ad, adn);
    sb_add(&x, "</infCFe></CFe>");
    free(dets.p);
    free(qr.p);

    if (!teste) {
        snprintf(uv_chave, sizeof uv_chave, "CFe%s", chave);
        strcpy(uv_total, stotal);
        strcpy(uv_doc, doc);
        strcpy(uv_demi, data);
        strcpy(uv_hemi, hora);
        snprintf(uv_emit, sizeof uv_emit, "%s", cnpj);
        uv_dest.n = 0;
        if (destn) sb_addn(&uv_dest, dest, destn); else sb_add(&uv_dest, "<dest/>");
        uv_existe = 1;
        uv_cancelada = 0;
        strcpy(ultimo_emit, data);
        strcpy(ultimo_dh, ts);
        snprintf(cnpj_contribuinte, sizeof cnpj_contribuinte, "%s", cnpj);
    }
    snprintf(chave_out, 64, "CFe%s", chave);
    strcpy(total_out, stotal);
    strcpy(doc_out, doc);
    strcpy(ts_out, ts);
    return x.p;
}

static int codigo_invalido(const char *c) { iniciar(); return !c || strcmp(c, codigo) != 0; }

/* ---- the library's functions ---- */

const char *ConsultarSAT(int sessao)
{
    pthread_mutex_lock(&trava);
    iniciar();
    const char *r = resposta(sessao, "08000|SAT em operacao|0000||");
    pthread_mutex_unlock(&trava);
    return r;
}

static const char *venda(int sessao, const char *cod, const char *dados, int teste)
{
    const char *pre = teste ? "09" : "06";
    if (codigo_invalido(cod)) return resposta(sessao, "%s001|Codigo de ativacao invalido|||", pre);
    if (bloqueado) return resposta(sessao, "%s006|SAT bloqueado pelo contribuinte|||", pre);
    char rej[8], chave[64], total[32], doc[32], ts[16];
    char *cfe = montar_cfe(dados, teste, rej, chave, total, doc, ts);
    if (!cfe) {
        registrar_log("N", teste ? "Teste fim a fim rejeitado" : "Venda rejeitada");
        return resposta(sessao, "%s010|%s|Erro de validacao do conteudo.||", teste ? "09" : "06", rej);
    }
    sb b = {0}, qr = {0};
    sb_printf(&b, "%d|", sessao);
    if (teste) {
        sb_add(&b, "09000|Emitido com sucesso|0000||");
        base64(cfe, strlen(cfe), &b);
        sb_printf(&b, "|%s|000000|%s", ts, chave);
    } else {
        sb_add(&b, "06000|0000|Emitido com sucesso + conteudo notas.|||");
        base64(cfe, strlen(cfe), &b);
        assinatura(chave + 3, ts, "", total, doc, &qr);
        sb_printf(&b, "|%s|%s|%s|%s|%s", ts, chave, total, doc, qr.p);
    }
    registrar_log("N", teste ? "Teste fim a fim concluido" : "CF-e emitido");
    free(cfe);
    free(qr.p);
    return responder(sessao, &b);
}

const char *EnviarDadosVenda(int sessao, const char *cod, const char *dados)
{
    pthread_mutex_lock(&trava);
    const char *r = venda(sessao, cod, dados, 0);
    pthread_mutex_unlock(&trava);
    return r;
}

const char *TesteFimAFim(int sessao, const char *cod, const char *dados)
{
    pthread_mutex_lock(&trava);
    const char *r = venda(sessao, cod, dados, 1);
    pthread_mutex_unlock(&trava);
    return r;
}

const char *CancelarUltimaVenda(int sessao, const char *cod, const char *chave, const char *dados)
{
    pthread_mutex_lock(&trava);
    const char *r;
    char chcanc[64] = "", cnpj_sh[32] = "", sign[1024] = "", caixa[8] = "";
    const char *inf = dados ? strstr(dados, "chCanc=\"") : NULL;
    if (inf) sscanf(inf + 8, "%63[^\"]", chcanc);
    if (dados) {
        const char *fim = dados + strlen(dados);
        texto(dados, fim, "CNPJ", cnpj_sh, sizeof cnpj_sh);
        texto(dados, fim, "signAC", sign, sizeof sign);
        texto(dados, fim, "numeroCaixa", caixa, sizeof caixa);
    }
    if (codigo_invalido(cod))
        r = resposta(sessao, "07001|0000|Codigo de ativacao invalido||");
    else if (bloqueado)
        r = resposta(sessao, "07006|0000|SAT bloqueado pelo contribuinte||");
    else if (!uv_existe || !chave || strcmp(chave, uv_chave) || strcmp(chcanc, uv_chave))
        r = resposta(sessao, "07007|1270|Rejeicao: Chave de acesso do CFe a ser cancelado invalido||");
    else if (uv_cancelada)
        r = resposta(sessao, "07007|1218|Chave de acesso do CF-e-SAT ja consta como cancelado||");
    else {
        char data[16], hora[16], ts[16], nova[64], cnf[8];
        agora(data, hora, ts);
        gerar_chave(data, uv_emit, ++ncfe, nova, cnf);
        sb qr = {0}, x = {0}, b = {0};
        assinatura(nova, data, hora, uv_total, uv_doc, &qr);
        sb_printf(&x, "<?xml version=\"1.0\" encoding=\"UTF-8\"?><CFeCanc><infCFe Id=\"CFe%s\" versao=\"0.08\" chCanc=\"%s\"><dEmi>%s</dEmi><hEmi>%s</hEmi>",
                  nova, uv_chave, uv_demi, uv_hemi);
        sb_printf(&x, "<ide><cUF>%d</cUF><cNF>%s</cNF><mod>59</mod><nserieSAT>%s</nserieSAT><nCFe>%06ld</nCFe><dEmi>%s</dEmi><hEmi>%s</hEmi><cDV>%c</cDV><CNPJ>%s</CNPJ><signAC>%s</signAC><assinaturaQRCODE>%s</assinaturaQRCODE><numeroCaixa>%s</numeroCaixa></ide>",
                  cuf, cnf, nserie, ncfe, data, hora, nova[43], cnpj_sh, sign, qr.p, caixa);
        sb_printf(&x, "<emit><CNPJ>%s</CNPJ><xNome></xNome><xFant></xFant><enderEmit><xLgr></xLgr><nro></nro><xCpl></xCpl><xBairro></xBairro><xMun></xMun><CEP></CEP></enderEmit><IE></IE></emit>", uv_emit);
        sb_add(&x, uv_dest.p);
        sb_printf(&x, "<total><vCFe>%s</vCFe></total></infCFe></CFeCanc>", uv_total);
        sb_printf(&b, "%d|07000|0000|Cupom cancelado com sucesso + conteudo CF-e-SAT cancelado.|||", sessao);
        base64(x.p, x.n, &b);
        sb_printf(&b, "|%s|CFe%s|%s|%s|%s", ts, nova, uv_total, uv_doc, qr.p);
        uv_cancelada = 1;
        strcpy(ultimo_dh, ts);
        registrar_log("N", "CF-e cancelado");
        free(x.p);
        free(qr.p);
        r = responder(sessao, &b);
    }
    pthread_mutex_unlock(&trava);
    return r;
}

const char *ConsultarStatusOperacional(int sessao, const char *cod)
{
    pthread_mutex_lock(&trava);
    const char *r;
    if (codigo_invalido(cod))
        r = resposta(sessao, "10001|Codigo de ativacao invalido|||");
    else {
        char ts[16];
        agora(NULL, NULL, ts);
        r = resposta(sessao, "10000|Resposta com Sucesso.|0000||%s|%s|%s|00:00:00:00:00:00|%s|%s|%s|%s|CONECTADO|ALTO|2 GB|0 MB|%s|01.00.00|00.08|%06ld|000000|000000|%s|%s|20240101|20991231|%d",
                     nserie, tipo_lan, lan_ip, lan_mask, lan_gw, lan_dns1, lan_dns2, ts, ncfe, ultimo_dh, ts, bloqueado);
    }
    pthread_mutex_unlock(&trava);
    return r;
}

const char *ConsultarNumeroSessao(int sessao, const char *cod, int consultada)
{
    pthread_mutex_lock(&trava);
    const char *r = NULL;
    if (codigo_invalido(cod))
        r = resposta(sessao, "11001|Codigo de ativacao invalido|||");
    else {
        for (int i = 0; i < NRESP; i++)
            if (respostas[i] && sessoes[i] == consultada) r = respostas[i];
        if (r) r = resposta(sessao, "%s", strchr(r, '|') + 1);
        else r = resposta(sessao, "11003|Sessao nao existe|||");
    }
    pthread_mutex_unlock(&trava);
    return r;
}

const char *AtivarSAT(int sessao, int sub, const char *cod, const char *cnpj, int uf)
{
    pthread_mutex_lock(&trava);
    const char *r;
    if (codigo_invalido(cod))
        r = resposta(sessao, "04001|Codigo de ativacao invalido|||");
    else if (sub < 1 || sub > 3 || !cnpj || strlen(cnpj) != 14)
        r = resposta(sessao, "04007|Erro na validacao dos dados de ativacao|||");
    else {
        snprintf(cnpj_contribuinte, sizeof cnpj_contribuinte, "%s", cnpj);
        cuf = uf;
        sb csr = {0};
        sb d = {0};
        sb_printf(&d, "CN=%s,O=SAT %s", cnpj, nserie);
        base64(d.p, d.n, &csr);
        r = resposta(sessao, "04000|Ativado corretamente|0000||%s", csr.p);
        registrar_log("N", "SAT ativado");
        free(csr.p);
        free(d.p);
    }
    pthread_mutex_unlock(&trava);
    return r;
}

const char *AssociarAssinatura(int sessao, const char *cod, const char *cnpjs, const char *assinatura_ac)
{
    pthread_mutex_lock(&trava);
    const char *r;
    if (codigo_invalido(cod))
        r = resposta(sessao, "13001|Codigo de ativacao invalido|||");
    else if (!cnpjs || strlen(cnpjs) != 28 || !assinatura_ac || !*assinatura_ac)
        r = resposta(sessao, "13002|Erro de comunicacao com a SEFAZ|||");
    else {
        r = resposta(sessao, "13000|Assinatura do AC Registrada|0000||");
        registrar_log("N", "Assinatura do AC registrada");
    }
    pthread_mutex_unlock(&trava);
    return r;
}

static const char *simples(int sessao, const char *cod, const char *prefixo, const char *ok, const char *log)
{
    pthread_mutex_lock(&trava);
    const char *r;
    if (codigo_invalido(cod))
        r = resposta(sessao, "%s001|Codigo de ativacao invalido|||", prefixo);
    else {
        r = resposta(sessao, "%s000|%s|0000||", prefixo, ok);
        registrar_log("N", log);
    }
    pthread_mutex_unlock(&trava);
    return r;
}

const char *AtualizarSoftwareSAT(int sessao, const char *cod)
{
    return simples(sessao, cod, "14", "Software atualizado com sucesso", "Software atualizado");
}

const char *BloquearSAT(int sessao, const char *cod)
{
    const char *r = simples(sessao, cod, "16", "Equipamento SAT bloqueado com sucesso", "SAT bloqueado");
    if (!strncmp(strchr(r, '|') + 1, "16000", 5)) bloqueado = 1;
    return r;
}

const char *DesbloquearSAT(int sessao, const char *cod)
{
    const char *r = simples(sessao, cod, "17", "Equipamento SAT desbloqueado com sucesso", "SAT desbloqueado");
    if (!strncmp(strchr(r, '|') + 1, "17000", 5)) bloqueado = 0;
    return r;
}

const char *ConfigurarInterfaceDeRede(int sessao, const char *cod, const char *dados)
{
    pthread_mutex_lock(&trava);
    const char *r;
    const char *fim = dados ? dados + strlen(dados) : NULL;
    if (codigo_invalido(cod))
        r = resposta(sessao, "12001|Codigo de ativacao invalido|||");
    else if (!dados || !elemento(dados, fim, "config", NULL, NULL, NULL, NULL))
        r = resposta(sessao, "12003|Erro na validacao dos dados da rede|||");
    else {
        char v[32];
        texto(dados, fim, "tipoLan", v, sizeof v); if (v[0]) snprintf(tipo_lan, sizeof tipo_lan, "%s", v);
        texto(dados, fim, "lanIP", v, sizeof v); if (v[0]) strcpy(lan_ip, v);
        texto(dados, fim, "lanMask", v, sizeof v); if (v[0]) strcpy(lan_mask, v);
        texto(dados, fim, "lanGW", v, sizeof v); if (v[0]) strcpy(lan_gw, v);
        texto(dados, fim, "lanDNS1", v, sizeof v); if (v[0]) strcpy(lan_dns1, v);
        texto(dados, fim, "lanDNS2", v, sizeof v); if (v[0]) strcpy(lan_dns2, v);
        r = resposta(sessao, "12000|Rede Configurada com Sucesso|0000||");
        registrar_log("N", "Interface de rede configurada");
    }
    pthread_mutex_unlock(&trava);
    return r;
}

const char *ExtrairLogs(int sessao, const char *cod)
{
    pthread_mutex_lock(&trava);
    const char *r;
    if (codigo_invalido(cod))
        r = resposta(sessao, "15001|Codigo de ativacao invalido|||");
    else {
        sb b = {0};
        sb_printf(&b, "%d|15000|Transferencia completa|0000||", sessao);
        if (log_sat.n) base64(log_sat.p, log_sat.n, &b);
        r = responder(sessao, &b);
    }
    pthread_mutex_unlock(&trava);
    return r;
}

const char *TrocarCodigoDeAtivacao(int sessao, const char *cod, int opcao, const char *novo, const char *confirma)
{
    pthread_mutex_lock(&trava);
    const char *r;
    if (codigo_invalido(cod))
        r = resposta(sessao, "18001|Codigo de ativacao invalido|||");
    else if (opcao < 1 || opcao > 2 || !novo || !confirma || strcmp(novo, confirma) || strlen(novo) < 8 || strlen(novo) > 32)
        r = resposta(sessao, "18002|Codigo de ativacao novo e confirmacao nao conferem|||");
    else {
        snprintf(codigo, sizeof codigo, "%s", novo);
        r = resposta(sessao, "18000|Codigo de ativacao alterado com sucesso|0000||");
        registrar_log("N", "Codigo de ativacao alterado");
    }
    pthread_mutex_unlock(&trava);
    return r;
}

/* ---- the MF-e libraries' names for the same functions ---- */

const char *AtivarMFe(int sessao, int sub, const char *cod, const char *cnpj, int uf) __attribute__((alias("AtivarSAT")));
const char *ConsultarMFe(int sessao) __attribute__((alias("ConsultarSAT")));
const char *BloquearMFe(int sessao, const char *cod) __attribute__((alias("BloquearSAT")));
const char *DesbloquearMFe(int sessao, const char *cod) __attribute__((alias("DesbloquearSAT")));
const char *AtualizarSoftwareMFe(int sessao, const char *cod) __attribute__((alias("AtualizarSoftwareSAT")));
