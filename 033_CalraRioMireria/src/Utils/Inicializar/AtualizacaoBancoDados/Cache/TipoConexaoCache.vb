' Friend enum, visible only inside its assembly, with two cache connection kinds.
Namespace Utils.Inicializar.AtualizacaoBancoDados.Cache
Friend Enum TipoConexaoCache
    CACHE_SISTEMA
    CACHE_TEMPORARIO
End Enum
End Namespace
