namespace AlsaRex.Services
{
    public class UtilitiesService
    {

        public UtilitiesService()
        {

        }

        /// <summary>
        /// Criptografa um texto usando chave específicada
        /// </summary>
        /// <param name="content">Conteudo para ser Criptografado</param>
        /// <param name="key">Chave de Criptografia</param>
        public string Util_EncryptText(string content, string key)
        {
            return Utils.Extensions.EncryptText(content, key);
        }

        /// <summary>
        /// Descriptografa um texto usando chave específicada
        /// </summary>
        /// <param name="content">Conteudo para ser Descriptografado</param>
        /// <param name="key">Chave de Criptografia</param>
        public string Util_DecryptText(string content, string key)
        {
            return Utils.Extensions.DecryptText(content, key);
        }
    }
}
