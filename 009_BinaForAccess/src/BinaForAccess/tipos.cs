/*
 * Maps a case-insensitive text option to a RetornoTelefone value, naming which phone field to use.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace BinaForAccess
{
    public class Tipos
    {

        public class RetornoTelefoneConversor
        {
            /// <summary>
            /// "completo", "telefone" and "ddd" in any case map to telefoneCompleto, telefone and
            /// ddd. Any other text leaves resultado unchanged, so callers must set it first. A null
            /// valor throws on ToUpper.
            /// </summary>
            public static void TryParse(string valor, ref Tipos.RetornoTelefone resultado)
            {
                string valor_discreto = valor.ToUpper();

                //Variavel Retorno da Identificação do Telefone
                if (Operators.CompareString(valor_discreto, "COMPLETO", false) == 0)
                {
                    resultado = RetornoTelefone.telefoneCompleto;
                    return;
                }
                // Compares against the enum member's own name in upper case, so renaming the
                // member changes the accepted text.
                if (Operators.CompareString(valor_discreto, Tipos.RetornoTelefone.telefone.ToString().ToUpper(), false) == 0)
                {
                    resultado = RetornoTelefone.telefone;
                    return;
                }
                if (Operators.CompareString(valor_discreto, Tipos.RetornoTelefone.ddd.ToString().ToUpper(), false) != 0)
                {
                    return;
                }
                resultado = RetornoTelefone.ddd;
            }
        }

        public enum RetornoTelefone
        {
            telefoneCompleto,
            telefone,
            ddd
        }

    }

}
