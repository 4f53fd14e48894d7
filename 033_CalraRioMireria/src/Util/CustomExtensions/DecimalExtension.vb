' Returns True when a decimal has a fractional part, e.g. 2.5 gives True and 2.0 gives False.
Namespace Util.CustomExtensions

Module DecimalExtension

    <System.Runtime.CompilerServices.Extension()>
    Public Function IsFracionated(num As Decimal) As Boolean
        If num = Decimal.Truncate(num) Then Return False
        Return True
    End Function

End Module

End Namespace
