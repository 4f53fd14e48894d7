/* Coupon state shared by the fiscal printer stand-ins (stubs/BemaFI32, stubs/InterfaceEpsonNF,
 * stubs/CONVECF, stubs/MP2032, ...): each library compiles ecf_estado.c in and translates its own
 * calls and return codes to these. Amounts are kept in thousandths of a real. */
#ifndef ECF_ESTADO_H
#define ECF_ESTADO_H

#include <stdio.h>

enum {
    ECF_OK = 0,
    ECF_DESLIGADA,          /* the printer does not answer */
    ECF_CUPOM_ABERTO,       /* a coupon is already open */
    ECF_CUPOM_FECHADO,      /* no coupon open */
    ECF_SEM_ITEM,           /* coupon without items */
    ECF_NAO_TOTALIZADO,     /* payment before the subtotal */
    ECF_TOTALIZADO,         /* item or subtotal after the subtotal */
    ECF_PAGAMENTO_FALTA,    /* closing before the total is paid */
    ECF_ITEM_INVALIDO,      /* no such item, or already cancelled */
    ECF_RELATORIO_FECHADO,  /* no report open */
    ECF_DOCUMENTO_ABERTO,   /* another document (report, voucher) is open */
    ECF_NADA_A_CANCELAR
};

/* What a reduction Z totals: the day's running totals (ecf.dia) and, once a Z is made, the last
 * reduction's (ecf.ultima_z), which each driver's "last reduction" call answers in its own layout. */
typedef struct {
    char aliquota[16][8];       /* the taxed rates sold, as the driver named them ("1800", "01", "T1800") */
    long long tributado[16];    /* each rate's net sales */
    int aliquotas;
    long long substituicao, isento, nao_tributado; /* items sold under "F…", "I…", "N…" */
    long long desconto, acrescimo, cancelado, nao_fiscal, venda_bruta, grande_total;
    int coo, crz, cro;
    char data[9];               /* the day of the movement, yyyymmdd */
} EcfTotais;

#define ECF_NOMES 32         /* management reports and non-fiscal totalizers, by index 1 to 31 */

typedef struct { int coo, ccf; char data[9]; long long total; } EcfCupom; /* a coupon closed, data yyyymmdd */

typedef struct {
    int cupom_aberto, totalizado, relatorio_aberto, vinculado_aberto, nao_fiscal_aberto;
    int itens, itens_cancelados;
    long long total, desconto, acrescimo, pago; /* thousandths */
    long long item_valor[1000];
    int item_cancelado[1000];
    char item_aliquota[1000][8];
    int coo, ccf, gnf, grg, cdc, crz, cro;
    long long grande_total, venda_bruta_dia;
    int ultimo_cancelado;
    EcfTotais dia, ultima_z;
    char relatorio[ECF_NOMES][18], totalizador[ECF_NOMES][18]; /* names by index; report 1, the printer's own, is GERAL */
    int cer[ECF_NOMES];         /* how many times each report was opened */
    long long recebido;         /* the open non-fiscal receipt's amount */
    EcfCupom cupom[1000];       /* the coupons closed, for the files a download writes */
    int cupons;
} EcfEstado;

extern EcfEstado ecf;
extern char ecf_aliquotas[];                /* the rates programmed in the printer, "1800,1200,0700": positions 01, 02, 03 */
extern const char ecf_cnpj[], ecf_ie[];     /* the user's CNPJ and state registration programmed in the printer */

int ecf_ligada(void);                       /* 0 while ECF_STANDIN_DESLIGADA is set (not "0") */
void ecf_registrar(const char *fmt, ...);   /* one line appended to $ECF_STANDIN_ARQUIVO */
int ecf_escrever(const char *arquivo, int acrescentar, const char *fmt, ...); /* one line into the file a driver names (backslashes as slashes); -1 when it can't */
long long ecf_valor(const char *texto, int casas); /* "12,34", "12.34", or digits with casas implied decimals */
long long ecf_subtotal(void);               /* items - discount + surcharge */
void ecf_aliquota(const char *nome, char codigo[5]); /* the 4-digit rate ("1800") an item's rate name stands for */
void ecf_copiar(char *buffer, const char *texto);  /* into a caller's preset buffer, never past its length */
void ecf_numero(char *buffer, long long valor, int digitos);
void ecf_agora(char *buffer, const char *formato);  /* the printer's clock, strftime's formato */

int ecf_abrir_cupom(const char *consumidor);
int ecf_vender(const char *codigo, const char *descricao, const char *aliquota, long long quantidade, long long preco);
int ecf_cancelar_item(int numero);          /* 0 = last item */
int ecf_ajustar_item(int numero, long long valor); /* a surcharge (valor > 0) or discount on an item, 0 = last */
int ecf_totalizar(long long desconto, long long acrescimo);
int ecf_pagar(const char *forma, long long valor);
int ecf_fechar(const char *mensagem);
int ecf_cancelar(void);
int ecf_abrir_relatorio(const char *nome);
int ecf_linha_relatorio(const char *texto);
int ecf_fechar_relatorio(void);
int ecf_abrir_vinculado(const char *forma, long long valor);
int ecf_fechar_vinculado(void);
int ecf_nomear(char (*tabela)[18], int indice, const char *nome); /* names an index of ecf.relatorio or ecf.totalizador; 0: the one of that name, else the first free */
int ecf_abrir_comprovante(void);            /* a non-fiscal receipt: opened, amounts received on totalizers, paid (ecf_pagar), closed */
int ecf_receber(const char *totalizador, long long valor);
int ecf_fechar_comprovante(int cancelado);
int ecf_programar_aliquota(const char *aliquota, int iss); /* a 4-digit rate added to ecf_aliquotas */
int ecf_movimento(const char *tipo, const char *forma, long long valor); /* SANGRIA, SUPRIMENTO, RECEBIMENTO */
int ecf_leitura_x(const char *arquivo);     /* printed; also written to arquivo when given */
int ecf_reducao_z(void);
int ecf_gaveta(void);
int ecf_texto(const char *texto);           /* free text of a non-fiscal printer */

#endif
