' Lazily creates one shared Catraca on the first call to GetInstancia and returns that same
' instance on every later call.
Imports System.Drawing.Imaging
Imports CatracaEletronica
Namespace Util
Public Class CatracaEletronica

    Private Shared mCatracaEletronica As Global.CatracaEletronica.Catraca

    Public Shared Function GetInstancia() As Global.CatracaEletronica.Catraca
        If IsNothing(mCatracaEletronica) Then
            mCatracaEletronica = New Catraca
        End If
        Return mCatracaEletronica
    End Function

End Class
End Namespace
