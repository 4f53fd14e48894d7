/*
 * Defines the login reply and the user profile types. Login repeats the ModeloBaseSingle envelope
 * fields by hand with a LoginData payload, and Usuario nests perfil entries, each holding its own
 * permissoes list with a bool ativa.
 */
using System.Collections.Generic;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class Usuario
    {
        public long id { get; set; }
        public string name { get; set; }
        public string email { get; set; }
        public System.DateTime created_at { get; set; }
        public System.DateTime updated_at { get; set; }
        /// <summary>
        /// As a non-nullable DateTime, deleted_at always has a value; a Usuario created in code
        /// starts it at DateTime.MinValue.
        /// </summary>
        public System.DateTime deleted_at { get; set; }
        public List<UsuarioPerfil> perfil { get; set; }
        public string pdv_key { get; set; }
    }

    public class UsuarioPerfil
    {
        public string nome { get; set; }
        public string title { get; set; }
        public List<UsuarioPerfilPermissao> permissoes { get; set; }
    }

    public class UsuarioPerfilPermissao
    {
        public string nome { get; set; }
        public bool ativa { get; set; }
    }

    public class Login
    {
        public bool valido { get; set; }
        public string JSONResposta { get; set; }
        public int code { get; set; }
        public string message { get; set; }
        public string human { get; set; }
        /// <summary>
        /// A list of Meta, as in ModeloBaseSingle, not the single Meta that ModeloBase carries.
        /// </summary>
        public List<IntegracaoBriveVo.API.Models.BriveVo.API.Meta> meta { get; set; }
        public LoginData data { get; set; }
    }

    public class LoginData
    {
        public string user_id { get; set; }
        public string username { get; set; }
        public string name { get; set; }
    }
}
