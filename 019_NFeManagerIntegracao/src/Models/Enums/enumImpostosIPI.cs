namespace NFeManager.Integracao.Models.Enums
{
    /// <summary>
    /// Tabela 04 – Código de Situação Tributária do IPI
    /// </summary>
    public enum enumImpostosIPI
    {
        /// <summary>
        /// Entrada com Recuperação de Crédito
        /// </summary>
        Trib00 = 0,

        /// <summary>
        /// Entrada Tributada com Alíquota Zero
        /// </summary>
        Trib01 = 1,

        /// <summary>
        /// Entrada Isenta
        /// </summary>
        Trib02 = 2,

        /// <summary>
        /// Entrada Não-Tributada
        /// </summary>
        Trib03 = 3,

        /// <summary>
        /// Entrada Imune
        /// </summary>
        Trib04 = 4,

        /// <summary>
        /// Entrada com Suspensão
        /// </summary>
        Trib05 = 5,


        /// <summary>
        /// Outras Entradas
        /// </summary>
        Trib49 = 49,

        /// <summary>
        /// Saída Tributada
        /// </summary>
        Trib50 = 50,

        /// <summary>
        /// Saída Tributada com Alíquota Zero
        /// </summary>
        Trib51 = 51,

        /// <summary>
        /// Saída Isenta
        /// </summary>
        Trib52 = 52,

        /// <summary>
        /// Saída Não-Tributada
        /// </summary>
        Trib53 = 53,

        /// <summary>
        /// Saída Imune
        /// </summary>
        Trib54 = 54,

        /// <summary>
        /// Saída com Suspensão
        /// </summary>
        Trib55 = 55,

        /// <summary>
        /// Outras Saídas
        /// </summary>
        Trib99 = 99

    }
}
