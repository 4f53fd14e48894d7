/* Queue of pending dispenses shared by the pump concentrator stand-ins (companytec.c,
 * ../ControlTech32/ControlTech32.c). The queue is a text file a test (or the person running the
 * program) writes, one dispense a line: "bico;litros;valor;encerrante", decimals with a dot, e.g.
 * "3;20.50;123.45;1000.00". The first line is the oldest pending dispense; taking it removes it from
 * the file, as the concentrator forgets a sale once it is acknowledged. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef struct {
    int bico;
    long litros, valor, encerrante; /* in hundredths */
} abastecimento;

static const char *fila_arquivo(const char *variavel, const char *padrao)
{
    const char *nome = getenv(variavel);
    return nome && *nome ? nome : padrao;
}

/* "20.5" -> 2050; read by hand, as strtod would follow the host's locale (a comma in pt_BR). */
static long centesimos(const char *texto)
{
    long inteiro = 0, fracao = 0;
    int casas = 0;
    while (*texto == ' ') texto++;
    for (; *texto >= '0' && *texto <= '9'; texto++) inteiro = inteiro * 10 + (*texto - '0');
    if (*texto == '.' || *texto == ',')
        for (texto++; *texto >= '0' && *texto <= '9' && casas < 2; texto++, casas++) fracao = fracao * 10 + (*texto - '0');
    for (; casas < 2; casas++) fracao *= 10;
    return inteiro * 100 + fracao;
}

/* Reads the first pending dispense: 1 found, 0 queue empty, -1 the file can't be read. */
static int fila_primeiro(const char *arquivo, abastecimento *a)
{
    FILE *f = fopen(arquivo, "r");
    if (!f) return -1;
    char linha[256];
    int achou = 0;
    while (!achou && fgets(linha, sizeof linha, f)) {
        char *campos[4] = {0};
        int n = 0;
        for (char *p = strtok(linha, ";\r\n"); p && n < 4; p = strtok(NULL, ";\r\n")) campos[n++] = p;
        if (n < 4) continue;
        a->bico = atoi(campos[0]);
        a->litros = centesimos(campos[1]);
        a->valor = centesimos(campos[2]);
        a->encerrante = centesimos(campos[3]);
        achou = 1;
    }
    fclose(f);
    return achou;
}

/* Removes the first dispense line: 1 done, 0 nothing to remove or the file can't be rewritten. */
static int fila_remover_primeiro(const char *arquivo)
{
    FILE *f = fopen(arquivo, "r");
    if (!f) return 0;
    char *resto = NULL;
    size_t tamanho = 0;
    FILE *m = open_memstream(&resto, &tamanho);
    char linha[256];
    int removida = 0;
    while (fgets(linha, sizeof linha, f)) {
        if (!removida && strchr(linha, ';')) { removida = 1; continue; }
        fputs(linha, m);
    }
    fclose(f);
    fclose(m);
    int ok = 0;
    if (removida && (f = fopen(arquivo, "w"))) {
        ok = fwrite(resto, 1, tamanho, f) == tamanho;
        ok = fclose(f) == 0 && ok;
    }
    free(resto);
    return ok;
}
