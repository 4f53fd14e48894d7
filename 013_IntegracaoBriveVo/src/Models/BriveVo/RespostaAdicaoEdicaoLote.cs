/*
 * Models the response to a batch add or edit: data lists the records that succeeded and those that
 * failed, and each failure turns its free-form validation payload into readable "field: message"
 * lines through ListaErros.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace IntegracaoBriveVo.Models.BriveVo
{
    public class RespostaAdicaoEdicaoLote
    {
        public int code { get; set; }
        public string message { get; set; }
        public string human { get; set; }
        public RespostaAdicaoEdicaoLoteData data { get; set; }

        /// <summary>
        /// Nothing in this class sets these flags; they default to false.
        /// </summary>
        public bool Valido { get; set; }
        public bool Adicionado { get; set; }
        public bool Atualizado { get; set; }
    }

    public class RespostaAdicaoEdicaoLoteData
    {
        #region ##### PROPRIEDADES USADAS NA EDIÇÃO #####

        /// <summary>
        /// Like the flags above, nothing here sets it, so it defaults to false.
        /// </summary>
        public bool Editado { get; set; }

        #endregion ##### PROPRIEDADES USADAS NA EDIÇÃO #####
        
        public double time { get; set; }
        public List<RespostaAdicaoEdicaoLoteSuccess> success { get; set; }
        public List<RespostaAdicaoEdicaoLoteFail> fails { get; set; }
        
        
    }

    public class RespostaAdicaoEdicaoLoteSuccess
    {
        public int id { get; set; }
        public string api_guid { get; set; }
        public int produto_empresa_grade_id { get; set; }
    }

    public class RespostaAdicaoEdicaoLoteFail
    {
        public RespostaAdicaoEdicaoLoteFail()
        {
            _ListaErros = new List<String>();
        }

        public int id { get; set; }
        public string nome { get; set; }
        public object validation { get; set; }

        private List<String> _ListaErros { get; set; }

        /// <summary>
        /// Rebuilt on every read: the private list is cleared and refilled, so a list returned
        /// earlier is the same instance and changes under the caller on the next read. Example:
        /// validation {"cep":["a","b"],"nome":["c"]} gives "cep: a", "cep: b", "nome: c".
        /// </summary>
        public List<String> ListaErros
        {
            get
            {
                _ListaErros.Clear();

                if (validation != null)
                {
                    try
                    {
                        // validation.ToString() must yield JSON for an object whose values are
                        // string arrays; any other shape throws before anything is added, the
                        // message goes to the console, and the empty list is returned.
                        var lista = JsonConvert.DeserializeObject<Dictionary<String, List<string>>>(validation.ToString());

                        foreach (var item in lista)
                        {
                            foreach (var erro in item.Value)
                                _ListaErros.Add(item.Key + ": " + erro);
                        }
                    }
                    catch (Exception ex)
                    {
                        Console.WriteLine(ex.Message);
                    }
                }



                return _ListaErros;
            }
        }

        /// <summary>
        /// Holds message arrays for six named fields; ListaErros reads validation as a generic
        /// dictionary instead, so it covers any field name.
        /// </summary>
        public class RespostaAdicaoLoteValidation
        {
            public List<string> data_nascimento { get; set; }
            public List<string> cpf_cnpj { get; set; }
            public List<string> numero { get; set; }
            public List<string> cep { get; set; }
            public List<string> endereco { get; set; }
            public List<string> nome { get; set; }
        }
    }
}
