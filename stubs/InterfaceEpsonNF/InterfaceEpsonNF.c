/* Stand-in for the Epson printer library InterfaceEpsonNF.dll (Mono loads it as
 * libInterfaceEpsonNF.so). IniciaPorta opens the named port like a device (it must exist: a
 * serial port, e.g. stubs/SerialPortStandIn's pseudo-terminal, or a file); the text, tags and
 * commands the program sends are written to it as given. Returns 1 for success and 0 when the
 * port is not open or the write fails, as the program's TratarRetorno reads them. */
#include <fcntl.h>
#include <string.h>
#include <unistd.h>

static int porta = -1;

static int escrever(const void *dados, size_t tamanho)
{
    if (porta < 0) return 0;
    return write(porta, dados, tamanho) == (ssize_t)tamanho ? 1 : 0;
}

int IniciaPorta(const char *nome)
{
    if (porta >= 0) close(porta);
    porta = open(nome, O_WRONLY | O_NOCTTY | O_APPEND);
    return porta >= 0 ? 1 : 0;
}

int FechaPorta(void)
{
    if (porta >= 0) close(porta);
    porta = -1;
    return 1;
}

int ConfiguraTaxaSerial(const char *taxa) { return porta >= 0 ? 1 : 0; }
int ComandoTX(const char *comando, int tamanho) { return escrever(comando, tamanho); }
int ImprimeTextoTag(const char *texto) { return escrever(texto, strlen(texto)); }
int FormataTX(const char *texto, int letra, int italico, int sublinhado, int expandido, int enfatizado) { return escrever(texto, strlen(texto)); }
int ImprimeCodigoBarrasCODE128(const char *codigo) { return escrever(codigo, strlen(codigo)); }
int ImprimeCodigoQRCODE(int correcao, int modulo, int tipo, int versao, int modo, const char *codigo) { return escrever(codigo, strlen(codigo)); }
int ImprimeBmpEspecial(const char *arquivo, int x, int y, int angulo) { return porta >= 0 ? 1 : 0; }

int AcionaGaveta(void)
{
    static const unsigned char pulso[] = {27, 112, 0, 10, 10};
    return escrever(pulso, sizeof pulso);
}

int Le_Status(void) { return porta >= 0 ? 1 : 0; }
int PrinterReset(void) { return porta >= 0 ? 1 : 0; }
int LeituraStatusEstendido(unsigned char *estado) { return porta >= 0 ? 1 : 0; }
int AjustaLarguraPapel(int largura) { return porta >= 0 ? 1 : 0; }
int HabilitaEsperaImpressao(int espera) { return 1; }
int ConfiguraCodigoBarras(int altura, int largura, int hri, int fonte, int margem) { return porta >= 0 ? 1 : 0; }
