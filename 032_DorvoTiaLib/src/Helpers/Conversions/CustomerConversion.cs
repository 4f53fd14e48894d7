using System;
using System.Collections.Generic;
using System.Linq;
using Mireria.DataManager.Modelo;
using Newtonsoft.Json.Linq;

namespace DorvoTia.Lib.Helpers.Conversions
{
    /// <summary>
    /// Completes a customer read from the v2 API: the raw fields it carries (cliente_id, pessoa,
    /// contato_ddd/telefone, tabela_preco) go into the local ones, with the defaults the API does
    /// not send.
    /// </summary>
    public static class CustomerConversion
    {
        public static Cliente ConvertModel(Cliente cliente)
        {
            if (cliente.mClienteID > 0)
                cliente.ID = cliente.mClienteID;
            if (!string.IsNullOrEmpty(cliente.mPessoa))
                cliente.TipoPessoa = cliente.mPessoa.Substring(0, 1).ToUpper();
            // Individuals have no separate company name, so the trade name fills it.
            if (cliente.TipoPessoa == "F")
                cliente.RazaoSocial = cliente.NomeFantasia;
            if (!string.IsNullOrEmpty(cliente.mContatoTelefone))
                cliente.Fone = string.Format("{0}{1}", (cliente.mContatoDDD ?? string.Empty).PadLeft(2), cliente.mContatoTelefone.PadRight(9)).Trim();
            if (cliente.TabelaPreco is JObject tabela)
                cliente.TipoPreco = tabela["descricao"]?.ToString();
            cliente.DataCadastro = DateTime.Now.AddYears(-10);
            cliente.Lancamento_DataHora = DateTime.Now.AddYears(-10);
            return cliente;
        }
    }

    /// <summary>A contact phone of a customer: its id is contato_id and it is a CONTATO line.</summary>
    public static class CustomerContactsConversion
    {
        public static ClienteFone ConvertModel(ClienteFone fone)
        {
            if (fone.mIdContato > 0)
                fone.ID = fone.mIdContato;
            fone.Tipo = "CONTATO";
            return fone;
        }
    }

    /// <summary>
    /// A product group's add-ons name their groups: grupo_id takes this group's name and
    /// grupo_adicional_id the name of the add-on group (looked up in all the groups read).
    /// </summary>
    public static class GroupConversion
    {
        public static Grupo ConvertModel(Grupo grupo, List<Grupo> grupos)
        {
            foreach (var adicional in grupo.Adicionais ?? new List<GrupoAdicional>())
            {
                int.TryParse(adicional.grupo_adicional_id, out var idAdicional);
                adicional.ID = idAdicional;
                adicional.grupo_id = grupo.Grupo;
                adicional.grupo_adicional_id = grupos.FirstOrDefault(g => g.ID == idAdicional)?.Grupo ?? string.Empty;
                adicional.Tipo = "Adicional";
            }
            return grupo;
        }
    }

    /// <summary>
    /// A staff member read from the v2 API: the user object (pdv_key, and e-mail, id and profiles
    /// when it has profiles) and the role object (atendente) go into the seller's fields.
    /// </summary>
    public static class EmployeeConversion
    {
        public static Vendedor ConvertModel(Vendedor vendedor)
        {
            if (vendedor.Usuario is JObject usuario)
            {
                vendedor.Senha = usuario["pdv_key"]?.ToString();
                if (usuario["perfil"] is JArray perfil && perfil.Count > 0)
                {
                    vendedor.BriveVoEmail = usuario["email"]?.ToString();
                    vendedor.BriveVoUsuarioID = (int?)usuario["id"] ?? 0;
                    vendedor.BriveVoPerfil = perfil.ToString(Newtonsoft.Json.Formatting.None);
                }
            }
            if (vendedor._funcaoObject is JObject funcao)
            {
                vendedor.Funcao = funcao["nome"]?.ToString();
                vendedor.HabilitarGarcom = ((int?)funcao["atendente"] ?? 0) != 0;
            }
            else if (vendedor._funcaoObject != null)
                vendedor.Funcao = vendedor._funcaoObject.ToString();
            return vendedor;
        }
    }
}
