/*
 * Turns an employee record from the remote API model into a local Vendedor, then sets six
 * permission flags from the employee's profile. DoConversion copies and normalizes the fields and
 * stores the user's profile list as JSON text in BriveVoPerfil. The public AtribuirPermissoes must
 * run after that: it parses that text back, picks the profile named by the login prefix, and reads
 * each permission through RetornarPermissao.
 */
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Newtonsoft.Json;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Controller;
using CalraRio.ApiManager.Conversion.Util;
using System;
using System.Collections.Generic;
using System.Linq;

namespace CalraRio.ApiManager.Conversion
{
    public class FuncionarioToVendedor
    {
        public static Vendedor DoConversion(FuncionarioData modeloBriveVo)
        {
            Vendedor modeloDataManager = new Vendedor();
            modeloDataManager.ID = (int)modeloBriveVo.id;
            modeloDataManager.Nome = modeloBriveVo.nome;
            modeloDataManager.Supervisor = true;
            // Only the exact text "0" counts as active; "1", an empty string or null all mark the
            // seller as deactivated.
            modeloDataManager.Desativado = ((modeloBriveVo.desativado == "0" ? false : true));
            // The comma becomes a dot because ToDecimalSafe parses with the invariant culture,
            // where a comma is a group separator: "12,5" would give 125, "12.5" gives 12.5.
            // comissao must not be null, since Replace is called on it.
            modeloDataManager.BriveVoPercentualComissao = modeloBriveVo.comissao.Replace(",", ".").ToDecimalSafe();
            modeloDataManager.CodigoAutenticacao = modeloBriveVo.numero_cartao_supervisor;
            // Unparsable funcao_id gives 0; Convert.ToInt32 rounds a fraction to the nearest even
            // number, so "2.5" gives 2 and "3.5" gives 4.
            modeloDataManager.CodigoFuncao = Convert.ToInt32(modeloBriveVo.funcao_id.ToDecimalSafe());
            decimal descontoMaximo = modeloBriveVo.desconto_percentual.Replace(",", ".").ToDecimalSafe();
            // A zero, negative or unparsable discount leaves DescontoMaximo as Vendedor
            // initializes it.
            if (descontoMaximo > 0)
                modeloDataManager.DescontoMaximo = descontoMaximo;
            modeloDataManager.Supervisor = ((modeloBriveVo.supervisor == 0 ? false : true));
            if (modeloBriveVo.usuario != null)
            {
                modeloDataManager.Senha = modeloBriveVo.usuario.pdv_key;
                // Email, user ID and profile are copied only when the user has at least one
                // profile.
                if (modeloBriveVo.usuario.perfil != null && modeloBriveVo.usuario.perfil.Count > 0)
                {
                    modeloDataManager.BriveVoEmail = modeloBriveVo.usuario.email;
                    modeloDataManager.BriveVoUsuarioID = Int32.Parse(modeloBriveVo.usuario.id.ToString());
                    modeloDataManager.BriveVoPerfil = JSONController.ConverterParaJSON(modeloBriveVo.usuario.perfil);
                }
                
            }
            if (modeloBriveVo.funcao != null)
                modeloDataManager.HabilitarGarcom = modeloBriveVo.funcao.atendente.IntToBooleanSafe();
            return modeloDataManager;
        }

        public static UsuarioPerfil GetPerfilByName(string perfis, string name)
        {
            // Each profile name is upper-cased before the comparison, so name must already be
            // upper case: "GERENTE" matches, "Gerente" never does. Returns the first match or
            // null.
            List<UsuarioPerfil> societyObjects = JsonConvert.DeserializeObject<List<UsuarioPerfil>>(perfis);
            societyObjects = societyObjects.Where(e => e.nome.ToUpper() == name).ToList();
            if (societyObjects.Count > 0)
            {
                return societyObjects.First();
            }
            return null;
        }

        public static void AtribuirPermissoes(ref Vendedor modeloDataManager, string nomeLogado)
        {
            // Only the part before the first backslash is used: "CAIXA\maria" looks up "CAIXA"; a
            // name with no backslash is used whole.
            string[] nome = nomeLogado.Split('\\');

            UsuarioPerfil perfil = GetPerfilByName(modeloDataManager.BriveVoPerfil, nome[0]);
            AtribuirPermissoes(ref modeloDataManager, perfil);
        }

        private static void AtribuirPermissoes(ref Vendedor modeloDataManager, UsuarioPerfil perfil)
        {
            // With no matching profile, the six permission fields keep their previous values.
            if (perfil != null)
            {
                modeloDataManager.PermissaoCliente = RetornarPermissao(perfil, "cliente_cliente_inicio");
                modeloDataManager.PermissaoClienteAlterar = RetornarPermissao(perfil, "cliente_cliente_editar");
                modeloDataManager.PermissaoClienteIncluir = RetornarPermissao(perfil, "cliente_cliente_novo");
                modeloDataManager.PermissaoBaixarContasaReceber = RetornarPermissao(perfil, "financeiro_contas-a-receber_baixa");
                modeloDataManager.PermissaoVendaCancelar = RetornarPermissao(perfil, "vendas_vendas_cancelar");
                modeloDataManager.PermissaoVendaItemExcluir = RetornarPermissao(perfil, "vendas_itens_excluir");
            }
        }

        private static bool RetornarPermissao(UsuarioPerfil perfil, string nomePermissao)
        {
            try
            {
                // The permission name must match exactly; when none matches, First throws and the
                // catch returns false, as it also does when permissoes is null.
                return perfil.permissoes.Where(e => e.nome == nomePermissao).First().ativa;
            }
            catch (Exception)
            {
                return false;
            }
        }
    }
}
