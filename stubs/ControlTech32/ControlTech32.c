/* Stand-in for the VWTech pump concentrator library ControlTech32.dll (Mono loads it as
 * libControlTech32.so). There is no concentrator: the pending dispenses come from the queue file
 * named by the CONTROLTECH32_ABASTECIMENTOS environment variable (default
 * controltech32-abastecimentos.txt in the working directory; line format in ../companytec/fila.h).
 * InicializaCom answers 1 when that file can be read, else 0; the port and host it is given are not
 * used. GetAbastecimento takes the oldest pending dispense off the queue and writes it into the
 * caller's string as a 61-character record, answering 1; with none pending the record stays blank
 * and it answers 0. Record (positions from 0): time HHMMSS[0..5] sale number[6..9] nozzle[10..11]
 * date DDMMYYYY[12..19] unit price[20..29] litres[30..37] total[38..45] final meter[46..55], numbers
 * in hundredths, zero-padded, the rest blank. Strings are ANSI BSTRs passed by reference (char**
 * with the byte length in the 4 bytes before the text); the record is written into that buffer. */
#include <stdint.h>
#include <time.h>
#include "../companytec/fila.h"

#define ARQUIVO fila_arquivo("CONTROLTECH32_ABASTECIMENTOS", "controltech32-abastecimentos.txt")

static int vendas = 0;

int InicializaCom(int portaCom, char **hostIp, int portaIp)
{
    FILE *f = fopen(ARQUIVO, "r");
    if (!f) return 0;
    fclose(f);
    return 1;
}

int FinalizaCom(void) { return 1; }

int GetAbastecimento(char **st)
{
    if (!st || !*st) return 0;
    size_t tamanho = *(uint32_t *)(*st - 4);
    char registro[64];
    memset(registro, ' ', 61);
    registro[61] = 0;

    abastecimento a;
    int achou = fila_primeiro(ARQUIVO, &a) == 1 && fila_remover_primeiro(ARQUIVO);
    if (achou) {
        time_t agora = time(NULL);
        char hora[8], data[12];
        strftime(hora, sizeof hora, "%H%M%S", localtime(&agora));
        strftime(data, sizeof data, "%d%m%Y", localtime(&agora));
        long preco = a.litros ? (a.valor * 100 + a.litros / 2) / a.litros : 0;
        vendas = vendas % 9999 + 1;
        char texto[80];
        int n = snprintf(texto, sizeof texto, "%s%04d%02d%s%010ld%08ld%08ld%010ld", hora, vendas, a.bico % 100,
                         data, preco, a.litros % 100000000L, a.valor % 100000000L, a.encerrante % 10000000000L);
        memcpy(registro, texto, n);
    }
    memcpy(*st, registro, tamanho < 61 ? tamanho : 61);
    return achou;
}
