/* Stand-in for Alrarel.Fiscal.FiscNet.dll (Mono loads it as libAlrarel.Fiscal.FiscNet.so), the
 * library the FiscNet driver (033 Fiscal/FiscNet, EmitirArquivoMFD) calls to make the ATO COTEPE
 * 17/04 file of a period: GerarArquivoCotepe(timeout, timeout, tipo, "dd/MM/yyyy", "dd/MM/yyyy")
 * writes ATO_COTEPE.TXT in the current folder and answers as the driver reads it: 0 made, -7 a
 * date that is not valid or a period that ends before it starts, -6 the file can't be written,
 * -12 the printer does not answer (ECF_STANDIN_DESLIGADA=1, ../EcfEstado). */
#include <stdio.h>
#include "../EcfEstado/ecf_estado.h"

static int data(const char *texto, int *d, int *m, int *a)
{
    return texto && sscanf(texto, "%2d/%2d/%4d", d, m, a) == 3 && *d >= 1 && *d <= 31 && *m >= 1 && *m <= 12 && *a > 1900;
}

int GerarArquivoCotepe(int p1, int p2, char *tipo, char *inicial, char *final)
{
    int d1, m1, a1, d2, m2, a2;
    if (!ecf_ligada()) return -12;
    if (!data(inicial, &d1, &m1, &a1) || !data(final, &d2, &m2, &a2)) return -7;
    if (a2 * 10000 + m2 * 100 + d2 < a1 * 10000 + m1 * 100 + d1) return -7;
    FILE *f = fopen("ATO_COTEPE.TXT", "w");
    if (!f) return -6;
    fprintf(f, "E00 ATO COTEPE 17/04 TIPO=%s PERIODO=%04d%02d%02d-%04d%02d%02d\r\n", tipo ? tipo : "", a1, m1, d1, a2, m2, d2);
    fclose(f);
    ecf_registrar("ATO COTEPE %s %s", inicial, final);
    return 0;
}
