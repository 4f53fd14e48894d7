Namespace Util
    ''' <summary>
    ''' Facts about this computer that the print layouts choose fonts by.
    ''' </summary>
    Public Class PCHelper
        Public Enum ENUN_INFO_PC
            OS
            SISTEMAOPERACIONAL
        End Enum

        Public Shared Function getInfo(info As ENUN_INFO_PC) As String
            Select Case info
                Case ENUN_INFO_PC.OS, ENUN_INFO_PC.SISTEMAOPERACIONAL
                    Return My.Computer.Info.OSFullName
            End Select
            Return String.Empty
        End Function
    End Class
End Namespace
