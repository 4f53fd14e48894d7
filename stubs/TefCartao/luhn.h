/* The card-number check shared by the card-payment stand-ins (stubs/CliSiTef, stubs/PG_WiFi,
 * stubs/Scope): a sale is approved when the number (13 to 19 digits) passes the Luhn check. */
#ifndef TEF_CARTAO_LUHN_H
#define TEF_CARTAO_LUHN_H

#include <ctype.h>
#include <string.h>

static int luhn(const char *numero)
{
    int soma = 0, dobra = 0, n = (int)strlen(numero);
    if (n < 13 || n > 19) return 0;
    for (int i = n - 1; i >= 0; i--) {
        if (!isdigit((unsigned char)numero[i])) return 0;
        int d = numero[i] - '0';
        if (dobra) { d *= 2; if (d > 9) d -= 9; }
        soma += d; dobra = !dobra;
    }
    return soma % 10 == 0;
}

#endif
