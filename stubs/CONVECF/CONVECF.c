/* Stand-in for the Sweda fiscal printer library CONVECF.DLL (Mono loads it as libCONVECF.so), as
 * the Sweda driver (033 Fiscal/Sweda) calls it for a coupon, reports and status. The coupon state
 * and the printed lines come from ../EcfEstado (written to $ECF_STANDIN_ARQUIVO;
 * ECF_STANDIN_DESLIGADA=1 turns the printer off). Return codes as the driver's ProcessarRetorno
 * reads them: 1 done, 0 printer off, -27 refused with the reason as ST3 of ECF_RetornoImpressoraMFD.
 * The counters and dates the closing reads (COO, CCF, clock, movement date) answer from the same state. */
#include <stdlib.h>
#include <string.h>
#include "../EcfEstado/ecf_estado.h"

static int st3;

static int retorno(int r)
{
    static const int st3_de[] = { [ECF_OK] = 0, [ECF_CUPOM_ABERTO] = 7, [ECF_CUPOM_FECHADO] = 8, [ECF_SEM_ITEM] = 17,
        [ECF_NAO_TOTALIZADO] = 23, [ECF_TOTALIZADO] = 18, [ECF_PAGAMENTO_FALTA] = 18, [ECF_ITEM_INVALIDO] = 18,
        [ECF_RELATORIO_FECHADO] = 18, [ECF_DOCUMENTO_ABERTO] = 9, [ECF_NADA_A_CANCELAR] = 27 };
    if (r == ECF_DESLIGADA) { st3 = 13; return 0; }
    st3 = st3_de[r];
    return r == ECF_OK ? 1 : -27;
}
static int ligada(void) { return retorno(ecf_ligada() ? ECF_OK : ECF_DESLIGADA); }
static char descricao[256];

int ECF_AbreCupom(const char *cpf) { return retorno(ecf_abrir_cupom(cpf)); }
int ECF_AbreCupomMFD(const char *cpf, const char *nome, const char *end) { return retorno(ecf_abrir_cupom(cpf)); }
int ECF_AumentaDescricaoItem(const char *texto)
{
    strncpy(descricao, texto ? texto : "", sizeof descricao - 1);
    return ligada();
}
int ECF_VendeItem(const char *codigo, const char *descr, const char *aliquota, const char *tipoQtde, const char *qtde,
                  int casas, const char *preco, const char *tipoDesconto, const char *desconto)
{
    int r = ecf_vender(codigo, *descricao ? descricao : descr, aliquota, ecf_valor(qtde, *tipoQtde == 'I' ? 0 : 3), ecf_valor(preco, casas));
    descricao[0] = 0;
    return retorno(r);
}
int ECF_CancelaItemAnterior(void) { return retorno(ecf_cancelar_item(0)); }
int ECF_CancelaItemGenerico(const char *item) { return retorno(ecf_cancelar_item(atoi(item))); }
int ECF_IniciaFechamentoCupomMFD(const char *ad, const char *tipo, const char *acrescimo, const char *desconto)
{
    long long a = ecf_valor(acrescimo, 2), d = ecf_valor(desconto, 2);
    if (*ad == 'A') d = 0;
    if (*ad == 'D') a = 0;
    return retorno(ecf_totalizar(d, a));
}
int ECF_EfetuaFormaPagamento(const char *forma, const char *valor) { return retorno(ecf_pagar(forma, ecf_valor(valor, 2))); }
int ECF_TerminaFechamentoCupom(const char *mensagem) { return retorno(ecf_fechar(mensagem)); }
int ECF_FechaCupom(const char *forma, const char *ad, const char *tipo, const char *valorAd, const char *pago, const char *mensagem)
{
    int r = ecf_totalizar(*ad == 'D' ? ecf_valor(valorAd, 2) : 0, *ad == 'A' ? ecf_valor(valorAd, 2) : 0);
    if (r == ECF_OK) r = ecf_pagar(forma, ecf_valor(pago, 2));
    if (r == ECF_OK) r = ecf_fechar(mensagem);
    return retorno(r);
}
int ECF_CancelaCupom(void) { return retorno(ecf_cancelar()); }
int ECF_AbreRelatorioGerencialMFD(const char *indice) { return retorno(ecf_abrir_relatorio(indice)); }
int ECF_RelatorioGerencial(const char *texto) { return retorno(ecf_linha_relatorio(texto)); }
int ECF_UsaRelatorioGerencialMFD(const char *texto) { return retorno(ecf_linha_relatorio(texto)); }
int ECF_FechaRelatorioGerencial(void) { return retorno(ecf_fechar_relatorio()); }
int ECF_AbreComprovanteNaoFiscalVinculadoMFD(const char *forma, const char *valor, const char *coo, const char *cgc, const char *nome, const char *end)
{
    return retorno(ecf_abrir_vinculado(forma, ecf_valor(valor, 2)));
}
int ECF_FechaComprovanteNaoFiscalVinculado(void) { return retorno(ecf_fechar_vinculado()); }
int ECF_Sangria(const char *valor) { return retorno(ecf_movimento("SANGRIA", "Dinheiro", ecf_valor(valor, 2))); }
int ECF_Suprimento(const char *valor, const char *forma) { return retorno(ecf_movimento("SUPRIMENTO", forma, ecf_valor(valor, 2))); }
int ECF_LeituraX(void) { return retorno(ecf_leitura_x(NULL)); }
int ECF_ReducaoZ(const char *data, const char *hora) { return retorno(ecf_reducao_z()); }
int ECF_AcionaGaveta(void) { return retorno(ecf_gaveta()); }
int ECF_AtivaDesativaCorteProximoMFD(void) { if (ecf_ligada()) ecf_registrar("CORTE"); return ligada(); }
int ECF_NumeroCupom(char *b) { ecf_numero(b, ecf.coo, 6); return ligada(); }
int ECF_ContadorCupomFiscalMFD(char *b) { ecf_numero(b, ecf.ccf, 6); return ligada(); }
int ECF_DataHoraImpressora(char *data, char *hora) { ecf_agora(data, "%d%m%y"); ecf_agora(hora, "%H%M%S"); return ligada(); }
int ECF_DataMovimento(char *data) { ecf_agora(data, "%d%m%y"); return ligada(); }
int ECF_RetornoImpressoraMFD(int *ack, int *st1, int *st2, int *s3)
{
    *ack = 6; *st1 = 0; *st2 = 0; *s3 = st3;
    return ecf_ligada() ? 1 : 0;
}
