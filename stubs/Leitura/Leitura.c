/* Stand-in for the FiscNet/Urano memory reader Leitura.dll (Mono loads it as libLeitura.so), as the
 * FiscNet driver (033 Fiscal/FiscNet, GeraArquivoCotepeNew) calls it: DLLReadLeMemorias reads the
 * printer's fiscal memory and MFD into the file named (a Windows path: backslashes become slashes),
 * 1 when done, 0 when the printer does not answer (ECF_STANDIN_DESLIGADA=1, ../EcfEstado) or the
 * file can't be written. Strings come as char*. */
#include <stdio.h>
#include <string.h>
#include "../EcfEstado/ecf_estado.h"

static long long velocidade = 9600;

void DLLReadDefineBaudRate(long long v) { velocidade = v; }

int DLLReadLeMemorias(char *porta, char *arquivo, char *serie, char aguardar)
{
    if (!ecf_ligada() || !arquivo) return 0;
    char nome[1024];
    snprintf(nome, sizeof nome, "%s", arquivo);
    for (char *p = nome; *p; p++) if (*p == '\\') *p = '/';
    FILE *f = fopen(nome, "w");
    if (!f) return 0;
    fprintf(f, "MEMORIAS ECF SERIE=%s PORTA=%s VELOCIDADE=%lld COO=%06d CRZ=%06d GT=%lld\r\n",
            serie ? serie : "", porta ? porta : "", velocidade, ecf.coo, ecf.crz, ecf.grande_total / 10);
    fclose(f);
    ecf_registrar("LEITURA DAS MEMORIAS %s", nome);
    return 1;
}
