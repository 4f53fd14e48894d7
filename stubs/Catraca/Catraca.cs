// Stand-in for the electronic turnstile's library (CatracaEletronica.Catraca; the turnstile is a device,
// its library is not to be had). 033 blocks a comanda at the turnstile when items are launched on it
// (Bar/Impressoes/ServicoImpressao) and releases it from the cashier menu (frmCatracaEletronicaLiberar).
// Here the turnstile is the set of blocked comandas, kept in memory: only the members 033 calls.
using System;
using System.Collections.Generic;

namespace CatracaEletronica
{
    public class Catraca
    {
        private readonly HashSet<string> bloqueadas = new HashSet<string>();

        /// <summary>The comanda can no longer pass the turnstile.</summary>
        public void Bloquear(string comanda)
        {
            if (string.IsNullOrEmpty(comanda)) throw new ArgumentException("Comanda não informada.", nameof(comanda));
            lock (bloqueadas) bloqueadas.Add(comanda);
        }

        /// <summary>The comanda passes the turnstile again.</summary>
        public void Liberar(string comanda)
        {
            if (string.IsNullOrEmpty(comanda)) throw new ArgumentException("Comanda não informada.", nameof(comanda));
            lock (bloqueadas) bloqueadas.Remove(comanda);
        }
    }
}
