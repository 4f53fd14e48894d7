/* Stand-in for the Daruma fiscal printer library Daruma32.dll (Mono loads it as libDaruma32.so; the
 * same code is built as libDARUMA32.DLL.so for the upper-case DARUMA32.DLL), as the Daruma driver
 * (033 DarumaFS600Class, DARUMA32 module) calls it. The coupon state and the printed lines come from
 * ../EcfEstado (written to $ECF_STANDIN_ARQUIVO; ECF_STANDIN_DESLIGADA=1 turns the printer off).
 * Return codes as the driver reads them: 1 done, 0 printer off, -27 refused, the reason as the
 * three-digit code of Daruma_FI_RetornaErroExtendido. Buffers the library fills are preset by the
 * caller to their length. Files (readings, MFD, ATO COTEPE, Sintegra) go to the folder the
 * registry key "Path" (Daruma_Registry_AlteraRegistry) or Daruma_Registry_SintegraPath names. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include "../EcfEstado/ecf_estado.h"

static int erro_extendido;
static char pasta[1024] = ".", pasta_sintegra[1024] = ".", unidade[4] = "";

static int retorno(int r)
{
    static const int codigo[] = { [ECF_OK] = 0, [ECF_CUPOM_ABERTO] = 56, [ECF_CUPOM_FECHADO] = 11, [ECF_SEM_ITEM] = 39,
        [ECF_NAO_TOTALIZADO] = 39, [ECF_TOTALIZADO] = 39, [ECF_PAGAMENTO_FALTA] = 39, [ECF_ITEM_INVALIDO] = 15,
        [ECF_RELATORIO_FECHADO] = 8, [ECF_DOCUMENTO_ABERTO] = 10, [ECF_NADA_A_CANCELAR] = 12 };
    if (r == ECF_DESLIGADA) { erro_extendido = 27; return 0; }
    erro_extendido = codigo[r];
    return r == ECF_OK ? 1 : -27;
}
static int ligada(void) { return retorno(ecf_ligada() ? ECF_OK : ECF_DESLIGADA); }

static void caminho(char *destino, size_t tamanho, const char *dir, const char *arquivo)
{
    char d[1024];
    snprintf(d, sizeof d, "%s", dir);
    for (char *p = d; *p; p++) if (*p == '\\') *p = '/';
    size_t n = strlen(d);
    snprintf(destino, tamanho, "%s%s%s", d, n && d[n - 1] == '/' ? "" : "/", arquivo);
}

static int arquivo(const char *nome, const char *texto)
{
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    char a[1200];
    caminho(a, sizeof a, pasta, nome);
    FILE *f = fopen(a, "w");
    if (!f) return retorno(ECF_DOCUMENTO_ABERTO);
    fprintf(f, "%s COO=%06d CRZ=%06d GT=%lld\r\n", texto, ecf.coo, ecf.crz, ecf.grande_total / 10);
    fclose(f);
    ecf_registrar("%s %s", texto, a);
    return retorno(ECF_OK);
}

static void data_hora(char *b, const char *formato)
{
    char t[32];
    time_t agora = time(NULL);
    strftime(t, sizeof t, formato, localtime(&agora));
    ecf_copiar(b, t);
}

/* port, registry and status */
int Daruma_FI_AbrePortaSerial(void) { return ligada(); }
int Daruma_FI_FechaPortaSerial(void) { return ligada(); }
int Daruma_Registry_AlteraRegistry(const char *chave, const char *valor)
{
    if (chave && valor && strcmp(chave, "Path") == 0) snprintf(pasta, sizeof pasta, "%s", valor);
    return 1;
}
int Daruma_Registry_ZAutomatica(const char *v) { return 1; }
int Daruma_Registry_AbrirDiaFiscal(const char *v) { return 1; }
int Daruma_Registry_SintegraPath(const char *p) { if (p) snprintf(pasta_sintegra, sizeof pasta_sintegra, "%s", p); return 1; }
int Daruma_FI_RetornaErroExtendido(char *b) { char c[8]; snprintf(c, sizeof c, "%03d", erro_extendido); ecf_copiar(b, c); return 1; }
int Daruma_FI_RetornoImpressora(int *ack, int *st1, int *st2) { *ack = 6; *st1 = 0; *st2 = 0; return ligada(); }
int Daruma_FI_VerificaImpressoraLigada(void) { return ligada(); }
int Daruma_FI_VerificaEstadoImpressora(int *ack, int *st1, int *st2) { return Daruma_FI_RetornoImpressora(ack, st1, st2); }
int Daruma_FI_StatusCupomFiscal(char *b) { ecf_copiar(b, ecf.cupom_aberto ? "1" : "0"); return ligada(); }
int Daruma_FI_StatusRelatorioGerencial(char *b) { ecf_copiar(b, ecf.relatorio_aberto ? "1" : "0"); return ligada(); }
int Daruma_FI_StatusComprovanteNaoFiscalVinculado(char *b) { ecf_copiar(b, ecf.vinculado_aberto ? "1" : "0"); return ligada(); }
int Daruma_FI_VerificaZPendente(char *b) { ecf_copiar(b, "0"); return ligada(); }
int Daruma_FI_VerificaDiaAberto(char *b) { ecf_copiar(b, ecf.venda_bruta_dia ? "1" : "0"); return ligada(); }
int Daruma_FI_VerificaTruncamento(char *b) { ecf_copiar(b, "0"); return ligada(); }

/* coupon */
int Daruma_FI_AbreCupom(const char *cpf) { return retorno(ecf_abrir_cupom(cpf)); }
int Daruma_FI_UsaUnidadeMedida(const char *u) { snprintf(unidade, sizeof unidade, "%s", u ? u : ""); return ligada(); }
int Daruma_FI_VendeItem(const char *codigo, const char *descricao, const char *aliquota, const char *tipoQtd, const char *qtd,
                        const char *casas, const char *valor, const char *tipoDesconto, const char *desconto)
{
    return retorno(ecf_vender(codigo, descricao, aliquota, ecf_valor(qtd, *tipoQtd == 'I' ? 0 : 3), ecf_valor(valor, atoi(casas))));
}
int Daruma_FI_CancelaItemAnterior(void) { return retorno(ecf_cancelar_item(0)); }
int Daruma_FI_CancelaItemGenerico(const char *item) { return retorno(ecf_cancelar_item(atoi(item))); }
int Daruma_FI_IniciaFechamentoCupom(const char *ad, const char *tipo, const char *valor)
{
    long long v = ecf_valor(valor, 2);
    if (*tipo == '%') v = ecf.total * (v / 10) / 10000;
    if (!ecf.totalizado) return retorno(ecf_totalizar(*ad == 'D' ? v : 0, *ad == 'A' ? v : 0));
    /* a surcharge after the discount, before any payment */
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    if (!ecf.cupom_aberto) return retorno(ECF_CUPOM_FECHADO);
    if (ecf.pago) return retorno(ECF_TOTALIZADO);
    if (*ad == 'A') ecf.acrescimo += v; else ecf.desconto += v;
    ecf_registrar("%s %lld TOTAL=%lld", *ad == 'A' ? "ACRESCIMO" : "DESCONTO", v / 10, ecf_subtotal() / 10);
    return retorno(ECF_OK);
}
int Daruma_FI_EfetuaFormaPagamento(const char *forma, const char *valor) { return retorno(ecf_pagar(forma, ecf_valor(valor, 2))); }
int Daruma_FI_IdentificaConsumidor(const char *nome, const char *endereco, const char *cpf)
{
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    if (!ecf.cupom_aberto) return retorno(ECF_CUPOM_FECHADO);
    ecf_registrar("CONSUMIDOR %s %s %s", cpf, nome, endereco);
    return retorno(ECF_OK);
}
int Daruma_FI_TerminaFechamentoCupom(const char *mensagem)
{
    char m[1024];
    snprintf(m, sizeof m, "%s", mensagem ? mensagem : "");
    for (size_t n = strlen(m); n && (m[n - 1] == '\r' || m[n - 1] == '\n'); n--) m[n - 1] = 0;
    for (char *p = m; *p; p++) if (*p == '\r' || *p == '\n') *p = '|';
    return retorno(ecf_fechar(m));
}
int Daruma_FI_CancelaCupom(void) { return retorno(ecf_cancelar()); }

/* reports and non-fiscal documents */
int Daruma_FI_AbreRelatorioGerencial(void) { return retorno(ecf_abrir_relatorio("")); }
int Daruma_FIMFD_AbreRelatorioGerencial(const char *nome) { return retorno(ecf_abrir_relatorio(nome)); }
int Daruma_FIMFD_ProgramaRelatoriosGerenciais(const char *nome) { return ligada(); }
int Daruma_FI_EnviarTextoCNF(const char *texto)
{
    if (ecf.cupom_aberto) return retorno(ECF_CUPOM_ABERTO);
    return retorno(ecf_linha_relatorio(texto));
}
int Daruma_TEF_FechaRelatorio(void)
{
    if (!ecf_ligada()) return retorno(ECF_DESLIGADA);
    if (ecf.vinculado_aberto) return retorno(ecf_fechar_vinculado());
    return retorno(ecf_fechar_relatorio());
}
int Daruma_FI_AbreComprovanteNaoFiscalVinculado(const char *forma, const char *valor, const char *coo)
{
    return retorno(ecf_abrir_vinculado(forma, ecf_valor(valor, 2)));
}
int Daruma_FI_NomeiaTotalizadorNaoSujeitoIcms(int indice, const char *nome) { return ligada(); }
int Daruma_FI_AbreRecebimentoNaoFiscal(const char *totalizador, const char *ad, const char *tipo, const char *valorAD, const char *valor, const char *texto)
{
    return retorno(ecf_movimento("RECEBIMENTO", totalizador, ecf_valor(valor, 2)));
}
int Daruma_FI_EfetuaFormaPagamentoNaoFiscal(const char *forma, const char *valor, const char *texto)
{
    if (ecf_ligada()) ecf_registrar("PAGAMENTO %s %s", forma, valor);
    return ligada();
}
int Daruma_FI_Sangria(const char *valor) { return retorno(ecf_movimento("SANGRIA", "Dinheiro", ecf_valor(valor, 0))); }
int Daruma_FI_Suprimento(const char *valor, const char *forma) { return retorno(ecf_movimento("SUPRIMENTO", forma, ecf_valor(valor, 0))); }
int Daruma_FI_AcionaGaveta(void) { return retorno(ecf_gaveta()); }
int Daruma_FI_ProgramaAliquota(const char *aliquota, int vinculo)
{
    if (ecf_ligada()) ecf_registrar("ALIQUOTA %s %s", aliquota, vinculo ? "ISS" : "ICMS");
    return ligada();
}

/* readings */
int Daruma_FI_LeituraX(void) { return retorno(ecf_leitura_x(NULL)); }
int Daruma_FI_LeituraXSerial(void) { char a[1200]; caminho(a, sizeof a, pasta, "Retorno.txt"); return retorno(ecf_leitura_x(a)); }
int Daruma_FI_ReducaoZ(const char *data, const char *hora) { return retorno(ecf_reducao_z()); }
int Daruma_FI_LeituraMemoriaFiscalData(const char *i, const char *f) { if (ecf_ligada()) ecf_registrar("MEMORIA FISCAL %s %s", i, f); return ligada(); }
int Daruma_FI_LeituraMemoriaFiscalReducao(const char *i, const char *f) { if (ecf_ligada()) ecf_registrar("MEMORIA FISCAL %s %s", i, f); return ligada(); }
int Daruma_FI_LeituraMemoriaFiscalSerialData(const char *i, const char *f) { return arquivo("retorno.txt", "MEMORIA FISCAL"); }
int Daruma_FI_LeituraMemoriaFiscalSerialReducao(const char *i, const char *f) { return arquivo("retorno.txt", "MEMORIA FISCAL"); }
int Daruma_FIMFD_DownloadDaMFD(const char *i, const char *f) { return arquivo("retorno.txt", "ESPELHO MFD"); }
int Daruma_FIMFD_GerarAtoCotepePafData(const char *i, const char *f) { return arquivo("ATOCOTEPE_DARUMA.txt", "ATO COTEPE"); }
int Daruma_FIMFD_GerarAtoCotepePafCOO(const char *i, const char *f) { return arquivo("ATOCOTEPE_DARUMA.txt", "ATO COTEPE"); }
int Daruma_Sintegra_GerarRegistrosArq(const char *inicial, const char *final, const char *cidade, const char *fax, const char *convenio,
                                      const char *natureza, const char *finalidade, const char *endereco, const char *numero,
                                      const char *complemento, const char *bairro, const char *cep, const char *contato, const char *fone)
{
    if (!inicial || !final || strlen(inicial) != 8 || strlen(final) != 8) return -2;
    if (!ecf_ligada()) return 0;
    char a[1200];
    caminho(a, sizeof a, pasta_sintegra, "SINTEGRA.TXT");
    FILE *f = fopen(a, "w");
    if (!f) return -52;
    fprintf(f, "10%s%s%s%s\r\n11%s%s%s%s%s%s%s\r\n", inicial, final, convenio, finalidade, endereco, numero, complemento, bairro, cep, contato, fone);
    fprintf(f, "60M%s%06d%06d%018lld\r\n", final, ecf.coo, ecf.crz, ecf.grande_total / 10);
    fclose(f);
    return 1;
}

/* counters and data */
int Daruma_FI_NumeroCupom(char *b) { ecf_numero(b, ecf.coo, 6); return ligada(); }
int Daruma_FI_RetornaCRO(char *b) { ecf_numero(b, ecf.cro, 4); return ligada(); }
int Daruma_FI_RetornaCRZ(char *b) { ecf_numero(b, ecf.crz, 4); return ligada(); }
int Daruma_FI_SubTotal(char *b) { ecf_numero(b, ecf_subtotal() / 10, 14); return ligada(); }
int Daruma_FI_GrandeTotal(char *b) { ecf_numero(b, ecf.grande_total / 10, 18); return ligada(); }
int Daruma_FI_VendaBruta(char *b) { ecf_numero(b, ecf.venda_bruta_dia / 10, 18); return ligada(); }
int Daruma_FI_VendaBrutaAcumulada(char *b) { ecf_numero(b, ecf.grande_total / 10, 18); return ligada(); }
int Daruma_FI_CGC_IE(char *cgc, char *ie) { ecf_copiar(cgc, "00.000.000/0001-91"); ecf_copiar(ie, "ISENTO"); return ligada(); }
int Daruma_FI_DataHoraImpressora(char *d, char *h) { data_hora(d, "%d%m%y"); data_hora(h, "%H%M%S"); return ligada(); }
int Daruma_FI_DataHoraReducao(char *d, char *h) { data_hora(d, "%d%m%y"); data_hora(h, "%H%M%S"); return ligada(); }
int Daruma_FI_DataMovimento(char *d) { data_hora(d, "%d%m%y"); return ligada(); }
int Daruma_FI_RetornoAliquotas(char *b) { ecf_copiar(b, ecf_aliquotas); return ligada(); }
int Daruma_FI_VersaoFirmware(char *b) { ecf_copiar(b, "0100"); return ligada(); }
int Daruma_FIMFD_RetornaInformacao(const char *indice, char *b)
{
    int i = atoi(indice ? indice : "");
    char t[1200];
    switch (i) {
    case 28: ecf_numero(b, ecf.gnf, 6); break;
    case 30: ecf_numero(b, ecf.ccf, 6); break;
    case 33: ecf_numero(b, ecf.grg, 6); break;
    case 45: ecf_numero(b, ecf.cdc, 4); break;
    case 44: ecf_copiar(b, "0000"); break;
    case 73: case 85: data_hora(b, "%d%m%Y%H%M%S"); break;
    case 78: ecf_copiar(b, "DR0000000000000000001"); break;
    case 79: ecf_copiar(b, "ECF-IF"); break;
    case 80: ecf_copiar(b, "DARUMA AUTOMACAO"); break;
    case 81: ecf_copiar(b, "FS600"); break;
    case 94: ecf_copiar(b, "01"); break;
    case 107: ecf_copiar(b, "001"); break;
    case 140: {
        /* the last reduction (ultima_z; zeros before the first Z), amounts in centavos: movement date
         * ddMMyyyy at 0, GT at 8 (18), discounts ICMS/ISSQN at 44/58, cancellations at 72/86,
         * surcharges at 100/114, the rates' totals in 16 fields from 128 in the order of their
         * 5-character header from 842 ("T1800": the table's, then any other rate sold; blank after the
         * last), F, I, N at 352, 380, 408 (the ISSQN ones, FS, IS, NS at 436, 464, 492, zero), the
         * non-fiscal totals in 20 fields from 520 (14 each), CRZ at 926 (4) and COO at 934 (6); zeros
         * elsewhere */
        EcfTotais *z = &ecf.ultima_z;
        char n[32], codigos[16][5];
        long long totais[16] = {0};
        int k = 0;
        memset(t, '0', 1164); t[1164] = 0;
        if (*z->data) { snprintf(n, sizeof n, "%.2s%.2s%.4s", z->data + 6, z->data + 4, z->data); memcpy(t, n, 8); }
        snprintf(n, sizeof n, "%018lld", z->grande_total / 10); memcpy(t + 8, n, 18);
        const struct { int posicao; long long valor; } campos[] = { {44, z->desconto}, {72, z->cancelado}, {100, z->acrescimo},
            {352, z->substituicao}, {380, z->isento}, {408, z->nao_tributado}, {520, z->nao_fiscal} };
        for (size_t c = 0; c < sizeof campos / sizeof campos[0]; c++) {
            snprintf(n, sizeof n, "%014lld", campos[c].valor / 10); memcpy(t + campos[c].posicao, n, 14);
        }
        for (const char *p = ecf_aliquotas; *p; p += p[4] ? 5 : 4) snprintf(codigos[k++], 5, "%.4s", p);
        for (int a = 0; a < z->aliquotas; a++) {
            int i = 0;
            char codigo[5];
            ecf_aliquota(z->aliquota[a], codigo);
            while (i < k && strcmp(codigos[i], codigo)) i++;
            if (i == k) { if (k == 16) continue; strcpy(codigos[k++], codigo); }
            totais[i] += z->tributado[a];
        }
        memset(t + 842, ' ', 80);
        for (int i = 0; i < k; i++) {
            snprintf(n, sizeof n, "%014lld", totais[i] / 10); memcpy(t + 128 + 14 * i, n, 14);
            snprintf(n, sizeof n, "T%-4.4s", codigos[i]); memcpy(t + 842 + 5 * i, n, 5);
        }
        snprintf(n, sizeof n, "%04d", z->crz); memcpy(t + 926, n, 4);
        snprintf(n, sizeof n, "%06d", z->coo); memcpy(t + 934, n, 6);
        ecf_copiar(b, t);
        break;
    }
    default: return retorno(ECF_ITEM_INVALIDO);
    }
    return ligada();
}
