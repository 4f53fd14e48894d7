/*
 * Models client records: ClientesClientes carries ClientesClientesData through ModeloBase, and
 * that data class adds an int id and an int tipo_cliente_id on top of the shared fields in
 * ClienteClientesInfo, which also holds a list of extra contacts as ClienteContato items.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Newtonsoft.Json;
using System.Collections.Generic;

namespace IntegracaoBriveVo.Models.BriveVo.API
{
    public class ClientesClientes : ModeloBase<ClientesClientesData>
    {
        
    }

    /// <summary>
    /// Its tipo_cliente_id is declared with new, so it hides the base class's string property
    /// rather than replacing it: both exist on each instance, and code holding the object as
    /// ClienteClientesInfo reads and writes the string one.
    /// </summary>
    public class ClientesClientesData : ClienteClientesInfo
    {
        
        public int id { get; set; }
        

        /// <summary>
        /// 0 => “Cadastro Pessoa Jurídica” (CNPJ)
        /// 1 => “Cadastro Pessoa Física” (CPF)
        /// 2 => “Estrangeiro Pessoa Jurídica”.
        /// 3 => “Estrangeiro Pessoa Física”.
        /// </summary>
        public new int tipo_cliente_id { get; set; }

    }

    public class ClienteClientesInfo
    {
        /// <summary>
        /// A public field rather than a property, typed object so it can hold whatever JSON shape
        /// the value arrives in.
        /// </summary>
        public object tabela_preco;

        public string pessoa { get; set; }
        public string cpf_cnpj { get; set; }          
        public string inscricao_estadual { get; set; }    
        public string inscricao_municipal { get; set; }    
        public string rg { get; set; }
        public string nome { get; set; }
        public string razao_social { get; set; }
        public string data_fundacao { get; set; }
        public string data_nascimento { get; set; }
        public string contribuinte_icms { get; set; }
        public string bloqueado { get; set; }
        public string endereco { get; set; }
        public string numero { get; set; }
        public string complemento { get; set; }
        public string bairro { get; set; }
        public string cidade { get; set; }
        public string codigo_cidade { get; set; }
        public string uf { get; set; }
        public string funcionario_id { get; set; }
        public string cep { get; set; }
        public string api_guid { get; set; }
        public string contato_nome { get; set; }
        public string contato_ddd { get; set; }
        public string contato_telefone { get; set; }
        public string contato_email { get; set; }
        public string observacao { get; set; }
        /// <summary>
        /// Nullable, so a missing area stays null instead of becoming 0.
        /// </summary>
        public int? area_id { get; set; }
        public string detalhe_financeiro { get; set; }
        public string tipo_cliente_nome { get; set; }
        public string tipo_cliente_id { get; set; }
        public string limite_credito { get; set; }
        public string credito_saldo_disponivel { get; set; }
        /// <summary>
        /// No initializer: stays null until assigned or filled by deserialization.
        /// </summary>
        public List<ClienteContato> contato_outros { get; set; }
    }

    public class ClienteContato
    {
        public long cliente_id { get; set; }
        /// <summary>
        /// Nullable unlike cliente_id, so a contact can exist without an id of its own.
        /// </summary>
        public long? contato_id { get; set; }
        public string contato_nome { get; set; }
        public string contato_ddd { get; set; }
        public string contato_telefone { get; set; }
        public string contato_email { get; set; }
        public string contato_nascimento { get; set; }
        public string tipo { get; set; }
    }
}
