/* Stand-in for Windows' user32.dll (Mono loads it as libuser32.so; without it Mono falls back to its
 * own libMonoSupportW.so, which lacks these functions). Only what 033's TEF code declares and calls:
 * BlockInput, with which the TEF-discado (TEFDiscadoTD.TravarTeclado) and TEF.Util.BloquearTeclado lock
 * the keyboard and mouse while a card transaction runs. There is no Windows desktop here, so it locks
 * nothing and answers nonzero (done). SetForegroundWindow and ShowWindow, with which the waiter support screen
 * (frmBarLancamento's Timer1) pulls itself back to the front: no desktop, so they move nothing. */

int BlockInput(int bloquear)
{
    (void)bloquear;
    return 1;
}

int SetForegroundWindow(void *janela)
{
    (void)janela;
    return 1;
}

int ShowWindow(void *janela, int comando)
{
    (void)janela;
    (void)comando;
    return 1;
}
