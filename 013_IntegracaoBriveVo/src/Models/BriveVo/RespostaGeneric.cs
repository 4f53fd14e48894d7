/*
 * Models a generic API response envelope together with result flags and the raw request and
 * response JSON, plus the paging block read as meta.page with current, next and count.
 */
using Newtonsoft.Json;

namespace IntegracaoBriveVo.Models.BriveVo
{
    public class RespostaGeneric
    {
        public int code { get; set; }
        public string message { get; set; }
        public string human { get; set; }

        public bool Valido { get; set; }
        /// <summary>
        /// A long, so returned ids can exceed int range, unlike the int ids in the batch response.
        /// </summary>
        public long ChaveIDRetorno { get; set; }
        public bool Adicionado { get; set; }
        public bool Atualizado { get; set; }
        public string RespJSON { get; set; }
        public string ReqJSON { get; set; }
    }

    public class RespostaGenericPages
    {
        #region ##### ESTRUTURA PAGINAÇÃO  #####
        public RespostaGenericMeta meta { get; set; }

    }

    public class RespostaGenericMeta
    {
        public RespostaGenericPage page { get; set; }
    }

    public class RespostaGenericPage
    {
        /// <summary>
        /// All three are nullable, so each stays null when the payload omits it.
        /// </summary>
        public int? current { get; set; }
        public int? next { get; set; }
        public int? count { get; set; }
    }

    #endregion ##### ESTRUTURA PAGINAÇÃO  #####
}
