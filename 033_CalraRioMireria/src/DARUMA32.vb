' Wraps Daruma32.dll status calls and turns the last method's return code and the printer's status
' values into message boxes. Int_Retorno is only read here, so each display routine reports
' whatever value it holds when that routine runs. Daruma_MostrarRetorno also refreshes Int_Ack,
' Int_St1 and Int_St2 from the printer and reads the extended error text.
Imports System.Runtime.InteropServices
Partial Module DARUMA32
    '-----------------------
    ' RETORNO DE STATUS   |
    '-----------------------
    Dim Int_Retorno As Integer
    ''' <summary>
    ''' Friend, so other code in the assembly can read the acknowledgment and two status values last
    ''' fetched by Daruma_MostrarRetorno; they are zeroed before each fetch.
    ''' </summary>
    Friend Int_Ack As Integer
    Friend Int_St1 As Integer
    Friend Int_St2 As Integer
    <DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_RetornoImpressora", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function Daruma_FI_RetornoImpressora(ByRef ACK As Integer, ByRef ST1 As Integer, ByRef ST2 As Integer) As Integer
    End Function
    ''' <summary>
    ''' VBByRefStr lets the native side write into the caller's String, so the caller must size that
    ''' buffer before the call.
    ''' </summary>
    <DllImport("Daruma32.dll", EntryPoint:="Daruma_FI_RetornaErroExtendido", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function Daruma_FI_RetornaErroExtendido(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef ErroExtendido As String) As Integer
    End Function

    '--------------------------------------------
    ' Funcao que Mostra Retorno do Metodo Usado |
    '--------------------------------------------
    Sub Daruma_MostrarRetorno()
        ' Zeroing first means a call that leaves the ByRef arguments untouched shows 0 rather than
        ' values from an earlier call.
        Int_Ack = 0 : Int_St1 = 0 : Int_St2 = 0
        Dim Retorno_Status As Integer = Daruma_FI_RetornoImpressora(Int_Ack, Int_St1, Int_St2)
        Dim Retorno_Erro As Integer
        ' Four spaces give the native function a four-character buffer; the message shows whatever
        ' it holds afterwards, still spaces if nothing is written.
        Dim Str_ErroExtendido As String = Space(4)
        Retorno_Erro = Daruma_FI_RetornaErroExtendido(Str_ErroExtendido)
        MsgBox("Retorno do Metodo = " + Int_Retorno.ToString + vbCrLf + _
               "Ack = " + Int_Ack.ToString + vbCrLf + _
               "St1 = " + Int_St1.ToString + vbCrLf + _
               "St2 = " + Int_St2.ToString + vbCrLf + _
               "Erro Extendido = " + Str_ErroExtendido.ToString, MsgBoxStyle.OkOnly, "Daruma Framework Retorno do Metodo")
    End Sub

    '-----------------------------------------
    ' Funcao que Mostra Retorno das Funcoes |
    '-----------------------------------------
    Private Sub Retorno_DUAL()
        ' The values tested are distinct, so at most one box appears; any code other than 1, -50,
        ' -51, -27 or 0 shows no message at all.
        If Int_Retorno = 1 Then
            MsgBox("1(um) - Impressora OK!", MsgBoxStyle.Information, "Daruma Framework")
        End If
        If Int_Retorno = -50 Then
            MsgBox("-50 - Impressora OFF-LINE!", MsgBoxStyle.Critical, "Daruma Framework")
        End If
        If Int_Retorno = -51 Then
            MsgBox("-51 - Impressora Sem Papel!", MsgBoxStyle.Critical, "Daruma Framework")
        End If
        If Int_Retorno = -27 Then
            MsgBox("-27 - Erro Generico!", MsgBoxStyle.Critical, "Daruma Framework")
        End If
        If Int_Retorno = 0 Then
            MsgBox("0 - Impressora Desligada!", MsgBoxStyle.Critical, "Daruma Framework")
        End If
    End Sub

    '-----------------------------------------
    ' Funcao que Mostra Retorno das Funcoes |
    '-----------------------------------------
    Private Sub Retorno_TA1000()
        If Int_Retorno = 1 Then
            MsgBox("1(um) - Metodo Executado com Sucesso!", MsgBoxStyle.Information, "Daruma Framework")
        Else
            ' Any value but 1 lands here; for example -50 shows "-50   Erro Generico!", whereas
            ' Retorno_DUAL gives that code its own message.
            MsgBox(Int_Retorno & "   Erro Generico!", MsgBoxStyle.Critical, "Daruma Framework")
        End If
    End Sub
End Module
