/*
 * Exception for insufficient disk space, carrying the required and available amounts as longs. The
 * two-value constructor chains to the message constructor, which puts only the required amount,
 * followed by Mb, in the text.
 */
using System;

namespace AutoUpdaterDotNET.Exceptions
{
    public class EspacoInsuficienteException : System.Exception
    {
        public EspacoInsuficienteException(){
        }
        public EspacoInsuficienteException(string mensagem) : base(mensagem) {
        }
        public long EspacoNecessario { get; }
        public long EspacoDisponivel { get; }

        public EspacoInsuficienteException(long espacoNecessario, long espacoDisponivel)
            : this(string.Format("Espaço Insuficiente em Disco, Espaço Necessário: {0}Mb", espacoNecessario))        
        { 
            EspacoNecessario = espacoNecessario;
            EspacoDisponivel = espacoDisponivel;
        }

    }
}
