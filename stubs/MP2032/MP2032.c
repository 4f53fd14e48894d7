/* Stand-in for the Bematech non-fiscal printer library MP2032.DLL (Mono loads the upper-case name as
 * libMP2032.DLL.so), as the RestauranteBematech driver (033 Fiscal/RestauranteBematech) calls it:
 * the model is chosen and the port opened, 1 when done, 0 when the printer does not answer
 * (ECF_STANDIN_DESLIGADA=1, ../EcfEstado) or the model is unknown. What it does goes to
 * $ECF_STANDIN_ARQUIVO. Strings come as char*. */
#include "../EcfEstado/ecf_estado.h"

static int modelo = -1;

int ConfiguraModeloImpressora(int m)
{
    if (m < 0 || m > 8) return 0;
    modelo = m;
    return 1;
}

int IniciaPorta(char *porta)
{
    if (!ecf_ligada() || modelo < 0) return 0;
    ecf_registrar("PORTA %s MODELO=%d", porta ? porta : "", modelo);
    return 1;
}
