' Wraps a second pump controller library, reached by host IP and port, that hands out one queued
' fueling per call. IniciarComunicacao must run first. GetAbastecimentoDaFila then fills a
' 61-character fixed-width buffer and slices nozzle, litres and amount from set offsets. It throws
' when the buffer shows no pending fueling.
Option Compare Text
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo

Namespace Fiscal.Posto.Core
Public Class VWTech

    Private Declare Function GetAbastecimento Lib "ControlTech32.dll" (<MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef:=GetType(AnsiBStrMarshaler))> ByRef Abastecimento As String) As Integer
    
    
    '#### FUNÇÕES COMUNICAÇÃO ####

    Private Declare Function InicializaCom Lib "ControlTech32.dll" (ByVal PortaCom As Integer, <MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef:=GetType(AnsiBStrMarshaler))> ByRef Host_IP As String, ByVal PortaIP As Integer) As Integer

    Private Declare Function FinalizaCom Lib "ControlTech32.dll" () As Integer



    Public Sub IniciarComunicacao()
        ' Passed as the serial port argument together with the configured IP and port.
        Dim PortaCom As Integer = 0

        InicializaCom(PortaCom, MireriaConfig.POSTO_HOSTIP, MireriaConfig.POSTO_PORTA)
    End Sub

    Public Sub FecharComunicacao()
        FinalizaCom()
    End Sub

    Public Function GetAbastecimentoDaFila() As PostoAbastecimento
        ' Pre-filled to 61 characters so the library has a buffer of that length to write the
        ' record into.
        Dim Abastecimento As String = Space(61)
        Dim codigoRetorno As Integer = GetAbastecimento(Abastecimento)

        Dim v_Bico As String
        Dim v_Litros As String
        Dim v_Total As String


        ' Characters 6–9 being blank is what marks an empty queue here. The status code in
        ' codigoRetorno is not consulted.
        If Trim(Abastecimento.Substring(6, 4)) <> String.Empty Then

            Dim abastecimento_vwtech = New PostoAbastecimento()

            v_Bico = Abastecimento.Substring(10, 2)
            ' Two digits converted to a number, e.g. "07" becomes 7.
            abastecimento_vwtech.Bico = CInt(v_Bico)
            ' Every fueling read here is given goods code 1.
            abastecimento_vwtech.CodigoMercadoria = 1

            ' Eight digits with two implied decimals, e.g. "00002550" gives 25.50 litres.
            v_Litros = Abastecimento.Substring(30, 8)
            abastecimento_vwtech.Volume = CDec(v_Litros) / 100 ' Quantidade em litros

            v_Total = Abastecimento.Substring(38, 8)
            abastecimento_vwtech.ValorTotal = CDec(v_Total) / 100 ' Valor


            Return abastecimento_vwtech


        Else

            Throw New Exception("Sem abastecimentos pedentes")

        End If


    End Function

End Class
End Namespace
