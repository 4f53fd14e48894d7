/* Stand-in for the PAF-ECF file signing library sign_bema.dll (Mono loads it as libsign_bema.so), as
 * 033's Util/EAD (AssinaturaEAD.AssinarBematech) calls it: generateEAD(file, public key, private
 * key, EAD buffer, sign) answers 0 (not signed) when the file can't be read or a key is missing; the
 * keys are the maker's and can't be had here (Informacoes.ChavePublica/ChavePrivada stay empty), so
 * the stand-in signs nothing and reports why in $ECF_STANDIN_ARQUIVO (../EcfEstado). */
#include <stdio.h>
#include <unistd.h>
#include "../EcfEstado/ecf_estado.h"

int generateEAD(char *arquivo, char *publica, char *privada, char *ead, int assinar)
{
    if (!arquivo || access(arquivo, R_OK) != 0) { ecf_registrar("EAD ARQUIVO NAO ENCONTRADO %s", arquivo ? arquivo : ""); return 0; }
    if (!publica || !*publica || !privada || !*privada) { ecf_registrar("EAD SEM CHAVE %s", arquivo); return 0; }
    ecf_registrar("EAD CHAVE NAO RECONHECIDA %s", arquivo);
    return 0;
}
