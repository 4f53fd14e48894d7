/*
 * FuncionarioData is one employee record: ids, documents, funcao and setor references, dates,
 * percentages, flags, a nested Usuario and a nested FuncionarioFuncao. Funcionarios wraps it
 * through ModeloBase.
 */
using System;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class Funcionarios : ModeloBase<FuncionarioData> { }

    public class FuncionarioData
    {
        public long id { get; set; }

        public long empresa_id { get; set; }

        public string cpf { get; set; }

        public string rg { get; set; }

        public string nome { get; set; }

        public string usuario_id { get; set; }

        public string funcao_id { get; set; }

        public string setor_id { get; set; }

        /// <summary>
        /// The admission and dismissal dates are strings, unlike the DateTime timestamps below.
        /// </summary>
        public string data_admissao { get; set; }

        public string data_demissao { get; set; }

        public string desconto_percentual { get; set; }

        public string comissao { get; set; }

        public string desativado { get; set; }

        public string observacao { get; set; }

        public int supervisor { get; set; }

        /// <summary>
        /// The timestamps are non-nullable DateTime fields. An absent key leaves DateTime.MinValue,
        /// and a JSON null cannot be stored in them.
        /// </summary>
        public DateTime created_at { get; set; }

        public DateTime updated_at { get; set; }

        public DateTime deleted_at { get; set; }

        public Usuario usuario { get; set; }

        public string numero_cartao_supervisor { get; set; }

        public FuncionarioFuncao funcao { get; set; }

    }
}
