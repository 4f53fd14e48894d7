// Console start of the messaging-gateway stand-in:
// SoftConnectGateway.exe [port=8099] [client_id:client_secret] [company_id=name ...]
using System;
using System.Threading;

namespace SoftConnectGateway
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int porta = args.Length > 0 ? int.Parse(args[0]) : 8099;
            string[] cliente = (args.Length > 1 ? args[1] : "cliente:segredo").Split(new[] { ':' }, 2);
            var servidor = new ServidorSoftConnect(porta, cliente[0], cliente.Length > 1 ? cliente[1] : "");
            for (int i = 2; i < args.Length; i++)
            {
                string[] empresa = args[i].Split(new[] { '=' }, 2);
                servidor.AdicionarEmpresa(empresa[0], empresa.Length > 1 ? empresa[1] : empresa[0]);
            }
            servidor.Start();
            Console.WriteLine("Gateway em " + servidor.Url + " (pareie um dispositivo digitando o código do QR)");
            string linha;
            while ((linha = Console.ReadLine()) != null)
                Console.WriteLine(servidor.Parear(linha.Trim()) ? "Pareado" : "Código desconhecido");
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
