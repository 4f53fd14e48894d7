namespace QuadeRix.Api.Models.QuadeRixModels.OrderManagement.Users
{
    /// <summary>
    /// Representa as informações de um usuário
    /// </summary>
    public class UserModel
    {
        /// <summary>
        /// Representa o identificador deste usuário
        /// <para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public int id { get; set; }
        /// <summary>
        /// Representa o nome deste usuário
        /// <para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public string nome { get; set; }
        /// <summary>
        /// Representa o telefone para contato deste usuário
        /// <para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public string tel1 { get; set; }
        /// <summary>
        /// Representa o documento deste usuário
        /// <para>CAMPO SERIALIZÁVEL: TRUE</para>
        /// </summary>
        public string documento { get; set; }
    }
}
