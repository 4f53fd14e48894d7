/* Stand-in for Windows' user32.dll (Mono loads it as libuser32.so; without it Mono falls back to its
 * own libMonoSupportW.so, which lacks these functions). Only what 033's TEF code declares and calls:
 * BlockInput, with which the TEF-discado (TEFDiscadoTD.TravarTeclado) and TEF.Util.BloquearTeclado lock
 * the keyboard and mouse while a card transaction runs. There is no Windows desktop here, so it locks
 * nothing and answers nonzero (done). */

int BlockInput(int bloquear)
{
    (void)bloquear;
    return 1;
}
