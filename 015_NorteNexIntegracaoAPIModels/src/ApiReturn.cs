namespace NorteNex.Integracao.API.Models
{
    using Newtonsoft.Json;

    /// <summary>
    /// Classe generica utilizada em todos os métodos para retornar os dados da requisição a API
    /// </summary>
    public class ApiReturn<T>
    {
        /// <summary>
        /// Flag informando se a requisição foi bem sucedida ou não
        /// </summary>
        public bool Sucess { get; set; }

        /// <summary>
        /// Código de retorno da requisição
        /// </summary>
        public string Code { get; set; }

        /// <summary>
        /// mensagem da requisição
        /// </summary>
        public string Message { get; set; }

        /// <summary>
        /// Conteúdo no formato JSON
        /// </summary>
        public string Content { get; set; }

        /// <summary>
        /// Conteúdo convertido generico 
        /// </summary>
        public T Data { get; set; }

        /// <summary>
        /// This returns Message when there is no content. Otherwise it keeps the first value of
        /// each property of each entry in "errors", overwriting as it goes. The result is the first
        /// value of the last property of the last error. For example,
        /// {"errors":[{"name":["required","too short"]}]} gives "required".
        /// </summary>
        internal string GetErro()
        {
            var result = Message;
            if (string.IsNullOrEmpty(Content))
            {
                return result;
            }

            // Content must be valid JSON, otherwise JsonConvert throws from here.
            dynamic convert = JsonConvert.DeserializeObject<object>(Content);
            if (convert.errors != null)
            {
                foreach (var e in convert.errors)
                {
                    foreach (var p in e)
                    {
                        foreach (var v in p)
                        {
                            // para conseguir montar a msg de erro
                            result = v.ToString();
                            // This break only leaves the innermost loop, so later properties and
                            // errors still overwrite result.
                            break;
                        }
                    }
                }
            }
            return result;
        }
    }
}
