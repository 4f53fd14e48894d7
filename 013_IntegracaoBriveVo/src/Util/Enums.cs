namespace IntegracaoBriveVo.Util
{
    /// <summary>The "code" of a V1 reply as the request builders in ControllerBase branch on it.</summary>
    public enum EnumTipoRespostaSW
    {
        SUCESSO = 1,
        SUCESSO_SEM_DADOS = 3,
        DADOS_INVALIDOS = 8,
    }
}

namespace IntegracaoBriveVo.Models.BriveVo
{
    /// <summary>The "code" of a V1 reply as the order controllers read it.</summary>
    public enum ECodeRetorno
    {
        ErroTecnico = 0,
        Sucesso = 1,
        ErroFraudeIdentificada = 8,
    }
}
