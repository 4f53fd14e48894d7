using Mireria.DataManager.Controle;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Util;
using Mireria.Configuracao;

namespace Mireria.ApiFiscalNFeManager
{
    public class GerenciadorNroNFCe
    {
        private ControleNFCeParametros cParam;
        private object obj = new object();
        public GerenciadorNroNFCe()
        {
            string strConexaoLocal = StringConexaoFactory.GetDefaultStringConnectionLocal();
            cParam = new ControleNFCeParametros(strConexaoLocal);
        }

        /// <summary>The last NFC-e number emitted (the stored base); an empty table throws.</summary>
        public int GetNumero()
        {
            lock (obj)
            {
                return cParam.BuscarTodos()[0].NumeroBaseEmissao;
            }
        }

        public void SetProximoNumero(int numero, int serie)
        {
            // The lock covers the whole read-modify-write, so two threads sharing this instance
            // cannot both read the same base and save the same number.
            lock (obj)
            {
                // Only the first parameter row is used, and an empty table throws here.
                NFCeParametros p = cParam.BuscarTodos()[0];

                // A serie emitida não é a que está definida na configuração
                if (serie != MireriaConfig.NFCe_Serie) return;

                // Número vindo pela chave é menor que o último número para a série informada
                if (numero < p.NumeroBaseEmissao && numero < MireriaConfig.NFCe_Numero) return;

                // Incrementar o número
                p.NumeroBaseEmissao++;

                //Verifica se o número está comprometido com numeração efetiva
                if (MireriaConfig.NFCe_Numero > p.NumeroBaseEmissao)
                {
                    // The stored base never falls below the configured number. For example, a base
                    // of 10 with a configured 50 becomes 50.
                    p.NumeroBaseEmissao = MireriaConfig.NFCe_Numero;
                }

                // Se o número emitido já não foi armazenado no banco salva o mesmo.
                if (p.NumeroBaseEmissao < numero) p.NumeroBaseEmissao = numero;
                // Result of the rules above: base 10, configured 5, numero 20 gives an increment
                // to 11, then raised to 20, then saved.
                cParam.Atualizar(p);
            }
        }
    }
}
