' Gerencial report kinds for AbrirGerencial(Gerenciais); Geral is first, so it is zero.
Namespace Fiscal.Tipos
Public Enum Gerenciais

    Geral

    MeiosPagto

    IdentPafEcf

    DavEmitidos

    ConferenciaMesa

    MesasAbertas

    TransferenciaEntreMesas

    AbastecimentosPendentes

    ControleEncerrantes

    Configuracao

    CartaoPresente

End Enum
End Namespace
