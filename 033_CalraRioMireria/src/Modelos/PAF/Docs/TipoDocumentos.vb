' Six document type codes, numbered zero to five in declaration order.
Namespace Modelos.PAF.Docs
Public Enum TipoDocumentos
    CM
    CC
    RV
    CN
    NC
    RG
End Enum
End Namespace
