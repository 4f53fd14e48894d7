/* Stand-in for the Companytec pump concentrator library companytec.dll (Mono loads it as
 * libcompanytec.so). There is no concentrator: the pending dispenses come from the queue file named
 * by the COMPANYTEC_ABASTECIMENTOS environment variable (default companytec-abastecimentos.txt in
 * the working directory; line format in fila.h). VB_OpenSocket "connects" when that file can be
 * read and answers -1 when it can't; the host address it is given is not used. VB_ReadSale answers
 * 1 with the oldest pending sale as a fixed-width record, 1 with "(0)" when none is pending, 0 when
 * no socket is open or the file can't be read; VB_NextSale drops the sale just read.
 * Record (positions from 0): "(" total[1..6] litres[7..12] unit price[13..16] "000000"[17..22]
 * nozzle[23..24] date DDMMYY[25..30] time HHMMSS[31..36] final meter[37..46] checksum[47..48] ")",
 * numbers in hundredths, zero-padded. Strings are ANSI BSTRs passed by reference (char** with the
 * byte length in the 4 bytes before the text); a string handed back is allocated with malloc, as
 * Mono frees BSTRs with free. */
#include <stdint.h>
#include <time.h>
#include "fila.h"

#define ARQUIVO fila_arquivo("COMPANYTEC_ABASTECIMENTOS", "companytec-abastecimentos.txt")

static int aberto = 0;

static void devolver(char **st, const char *texto)
{
    size_t n = strlen(texto);
    char *b = malloc(4 + n + 2);
    *(uint32_t *)b = (uint32_t)n;
    memcpy(b + 4, texto, n + 1);
    b[4 + n + 1] = 0;
    if (*st) free(*st - 4);
    *st = b + 4;
}

short VB_OpenSocket(char **ip)
{
    FILE *f = fopen(ARQUIVO, "r");
    if (!f) return -1;
    fclose(f);
    aberto = 1;
    return 1;
}

/* Closing an already closed socket succeeds, as the program closes before it opens. */
short VB_CloseSocket(void)
{
    aberto = 0;
    return 1;
}

short VB_ReadSale(char **st)
{
    if (!aberto) return 0;
    abastecimento a;
    int r = fila_primeiro(ARQUIVO, &a);
    if (r < 0) return 0;
    if (r == 0) { devolver(st, "(0)"); return 1; }

    time_t agora = time(NULL);
    char quando[16];
    strftime(quando, sizeof quando, "%d%m%y%H%M%S", localtime(&agora));
    long preco = a.litros ? (a.valor * 100 + a.litros / 2) / a.litros : 0;
    char registro[64];
    snprintf(registro, sizeof registro, "(%06ld%06ld%04ld000000%02d%s%010ld", a.valor % 1000000,
             a.litros % 1000000, preco % 10000, a.bico % 100, quando, a.encerrante % 10000000000L);
    unsigned soma = 0;
    for (const char *p = registro + 1; *p; p++) soma += (unsigned char)*p;
    snprintf(registro + strlen(registro), 4, "%02X)", soma & 0xFF);
    devolver(st, registro);
    return 1;
}

short VB_NextSale(void)
{
    if (!aberto) return 0;
    return fila_remover_primeiro(ARQUIVO);
}
