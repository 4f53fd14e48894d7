/* Stand-in for the Daruma printer library Darumaframework.dll (Mono loads it as
 * libDarumaframework.so). The port chosen with regPortaComunicacao_DUAL_DarumaFramework is
 * opened like a device for each job (it must exist: a serial port, e.g. stubs/SerialPortStandIn's
 * pseudo-terminal, or a file) and the tagged text the program sends is written to it as given.
 * Return codes as the program's TratarRetorno reads them: 1 success, -50 printer off-line (the
 * port can't be opened or written). Strings come as char*. */
#include <fcntl.h>
#include <string.h>
#include <unistd.h>

static char porta[512] = "";

static int escrever(const void *dados, size_t tamanho)
{
    int fd = open(porta, O_WRONLY | O_NOCTTY | O_APPEND);
    if (fd < 0) return -50;
    int ok = write(fd, dados, tamanho) == (ssize_t)tamanho;
    close(fd);
    return ok ? 1 : -50;
}

int eDefinirProduto_Daruma(const char *produto) { return 1; }

int regPortaComunicacao_DUAL_DarumaFramework(const char *nome)
{
    strncpy(porta, nome, sizeof porta - 1);
    return 1;
}

int regAlterarValor_Daruma(const char *chave, const char *valor) { return 1; }
int eBuscarPortaVelocidade_DUAL_DarumaFramework(void) { return 1; }

int iImprimirTexto_DUAL_DarumaFramework(const char *texto, int tamanho)
{
    return escrever(texto, strlen(texto));
}

int iAcionarGaveta_DUAL_DarumaFramework(void)
{
    static const unsigned char pulso[] = {27, 112, 0, 10, 10};
    return escrever(pulso, sizeof pulso);
}

int iImprimirBMP_DUAL_DarumaFramework(const char *arquivo) { return access(porta, W_OK) == 0 ? 1 : -50; }
int iEnviarBMP_DUAL_DarumaFramework(const char *arquivo) { return access(arquivo, R_OK) == 0 ? 1 : -27; }
int rStatusImpressora_DUAL_DarumaFramework(void) { return access(porta, W_OK) == 0 ? 1 : -50; }

int rConsultaStatusImpressora_DUAL_DarumaFramework(const char *indice, const char *tipo, const char *retorno)
{
    return access(porta, W_OK) == 0 ? 1 : -50;
}

/* RestauranteDaruma's port settings: the speed and the thermal flag change nothing on a file or
 * pseudo-terminal port. */
int regVelocidade_DUAL_DarumaFramework(const char *velocidade) { return 1; }
int regTermica_DUAL_DarumaFramework(const char *termica) { return 1; }

/* File signature of the PAF-ECF files (033's Util/EAD, AssinarDaruma): the private key file is the
 * maker's and can't be had here, so nothing is signed: -1 when the file or the key can't be read,
 * -2 for a key the stand-in can't use. */
int eRSAAssinarArquivo_ECF_Daruma(const char *arquivo, const char *chave)
{
    if (!arquivo || access(arquivo, R_OK) != 0 || !chave || access(chave, R_OK) != 0) return -1;
    return -2;
}
