' Output mode for EmitirMemoriaFiscal: Arquivo is zero and Documento is one.
Namespace Fiscal.Tipos
Public Enum ImpressaoMF

    Arquivo

    Documento

End Enum
End Namespace
