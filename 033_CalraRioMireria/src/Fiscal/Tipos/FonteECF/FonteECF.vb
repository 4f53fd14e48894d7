' Alignment and font style choices; in both enums Padrao is first, so it is zero.
Namespace Fiscal.Tipos.FonteECF

    Public Enum TipoAlinhamento

        Padrao

        Esquerda

        Direita

        Centralizado

    End Enum

    Public Enum TipoFonte

        Padrao

        Italico

        Negrito

        Condensado

        Expandido

    End Enum
End Namespace
