/*
 * Runs RespTecPers.Consulta for one state with the fixed argument "65" and the application base
 * folder, printing any error to the console instead of throwing.
 */
using Alrarel.ConsRespTecnico.API;
using System;

namespace Mireria.ApiFiscalNFeManager.Util
{
    public class ResponsavelTecnico
    {
        public static void CapturarDados(string uf)
        {
            try
            {
                RespTecPers.Consulta(uf, "65", AppDomain.CurrentDomain.BaseDirectory);
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message);
            }
        }
    }
}
