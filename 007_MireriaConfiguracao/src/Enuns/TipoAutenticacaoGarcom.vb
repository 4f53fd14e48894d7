' Holds a nested enum of two authentication modes numbered from 1: Codigo and CodigoSenha.
Namespace Enuns
Public Class  TipoAutenticacaoGarcom 
Enum EnumTipoAutenticacaoGarcom
    Codigo = 1
    CodigoSenha = 2
End Enum

End Class
End Namespace
