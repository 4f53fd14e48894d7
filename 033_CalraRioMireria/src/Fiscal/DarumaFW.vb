Imports System.Runtime.InteropServices

''' <summary>
''' Declarations of the Daruma framework library (Darumaframework.dll) that the Daruma drivers and
''' the file signature (Util.EAD) call.
''' </summary>
Public Class DarumaFW

    <DllImport("Darumaframework.dll", EntryPoint:="eRSAAssinarArquivo_ECF_Daruma", CharSet:=CharSet.Ansi, ExactSpelling:=True)>
    Public Shared Function eRSAAssinarArquivo_ECF_Daruma(arquivo As String, chavePrivada As String) As Integer
    End Function

End Class
