/*
 * Homo selects ControllerAudit's homologation URL, and every other value selects production.
 */
namespace CalraRio.ApiManager.Integracao.Auditoria.Model
{
    public enum EnvironmentServer 
    { 
        Homo, 
        Prod 
    }
}
