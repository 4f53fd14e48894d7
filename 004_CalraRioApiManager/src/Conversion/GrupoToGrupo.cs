/*
 * Builds a local Grupo from a BriveVo product group, copying its observations and its add-on
 * entries. An add-on carries only another group's ID, so the full list of groups passed in is
 * searched to turn that ID into a name. The group name, not its ID, is written into each
 * observation's Grupo and each add-on's grupo_id. The resolved add-on group name goes into
 * grupo_adicional_id.
 */
using System.Collections.Generic;
using System.Linq;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using IntegracaoBriveVo.Models.BriveVo.API;
using CalraRio.ApiManager.Conversion.Util;

namespace CalraRio.ApiManager.Conversion
{
    public static  class GrupoToGrupo
    {
        public static Grupo DoConversion(ProdutosGruposData modeloBriveVo , List<ProdutosGruposData> grupos)
        {
            var grupo = new Grupo();
            grupo.ID = modeloBriveVo.id;
            grupo.Grupo = modeloBriveVo.nome;

            grupo.Observacoes = new List<RestauranteObservacao>();
            var listaObservacoes = grupo.Observacoes;
            // observacoes and adicionais are both enumerated without a null check, so the source
            // must supply a list for each, even an empty one.
            foreach (var observacao in modeloBriveVo.observacoes)
            {
                var observ = new RestauranteObservacao();

                observ.Grupo = grupo.Grupo;
                observ.ID = observacao.id;
                observ.Observacao = observacao.descricao;
                listaObservacoes.Add(observ);  
            }

            grupo.Adicionais = new List<GrupoAdicional>();
            var listaAdicionais = grupo.Adicionais;
            foreach (var adicional in modeloBriveVo.adicionais)
            {
                // A non-numeric grupo_adicional_id falls back to 0 here, as it does for the ID on
                // the next lines.
                var grupoAdicional = grupos.FirstOrDefault(g => g.id.Equals(adicional.grupo_adicional_id.ToIntSafe(0)));
           
                // If the add-on's group is not in the list, the name stays empty and the
                // conversion continues.
                string nomeAdicional = "";
                if (grupoAdicional != null)
                    nomeAdicional = grupoAdicional.nome;
                var add = new GrupoAdicional();
                add.ID = adicional.grupo_adicional_id.ToIntSafe(0);
                add.grupo_id = grupo.Grupo;
                add.grupo_adicional_id = nomeAdicional;
                // int.Parse throws on null, empty or non-numeric text, so quantidade_limite and
                // ordem must hold whole numbers such as "3". A value like "3.0" also throws.
                add.QuantidadeLimite = int.Parse(adicional.quantidade_limite);
                add.OrdemExibicao = int.Parse(adicional.ordem);

                // Every add-on built here is tagged "Adicional".
                add.Tipo = "Adicional";

                listaAdicionais.Add(add);

            }

            return grupo;
        }

        

       
    }
}
