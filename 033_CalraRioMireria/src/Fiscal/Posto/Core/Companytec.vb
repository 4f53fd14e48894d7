' Wraps the pump controller library so callers can open and close a socket to the configured host
' and collect the fuelings it has queued. Each library call reports a numeric status: positive
' means success for the connection calls, while the sale reader uses specific codes to choose
' whether to keep reading. GetAbastecimentos needs IniciarComunicacao to have run first, and it
' drains the queue in one pass. It parses every fixed-width sale record into a PostoAbastecimento.
Option Compare Text
Imports System.Runtime.InteropServices
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo

Namespace Fiscal.Posto.Core
''' <summary>
''' Wraps the Companytec DLL, reached over a socket at MireriaConfig.POSTO_HOSTIP. Each DLL call
''' returns a status code.
''' </summary>
Public Class Companytec

    Declare Function VB_OpenSerial Lib "companytec.dll" (ByVal np As Int16) As Int16

    Declare Function VB_CloseSerial Lib "companytec.dll" () As Int16

    Declare Function VB_SendText Lib "companytec.dll" (ByRef st As String) As Int16

    Declare Function VB_ReceiveText Lib "companytec.dll" (<MarshalAs(UnmanagedType.AnsiBStr)> ByRef st As String) As Int16

    Declare Function VB_OpenSocket Lib "companytec.dll" (<MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef:=GetType(AnsiBStrMarshaler))> ByRef ip As String) As Int16

    Declare Function VB_CloseSocket Lib "companytec.dll" () As Int16

    Declare Function VB_ReadSale Lib "companytec.dll" (<MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef:=GetType(AnsiBStrMarshaler))> ByRef st As String) As Int16

    Declare Function VB_NextSale Lib "companytec.dll" () As Int16

    Declare Function VB_SetPrice Lib "companytec.dll" (ByRef bico As String, ByRef preco As String) As Int16

    Declare Function VB_ReadState Lib "companytec.dll" (<MarshalAs(UnmanagedType.AnsiBStr)> ByRef st As String) As Int16

    Declare Function VB_SetState Lib "companytec.dll" (ByRef bico As String, ByRef tipo As String) As Int16

    Declare Function VB_BlockPump Lib "companytec.dll" (ByRef bico As String) As Int16

    Declare Function VB_FreePump Lib "companytec.dll" (ByRef bico As String) As Int16

    Declare Function VB_AutPump Lib "companytec.dll" (ByRef bico As String) As Int16

    Declare Function VB_ReadTotalsCash Lib "companytec.dll" (ByRef bico As String) As Int16

    Declare Function VB_ReadTotalsVolume Lib "companytec.dll" (ByRef bico As String) As Integer

    Declare Function VB_PresetPump Lib "companytec.dll" (ByRef bico As String, ByRef preco As String) As Int16

    Declare Function VB_SendReceiveText Lib "companytec.dll" (<MarshalAs(UnmanagedType.AnsiBStr)> ByRef comando As String, ByVal timeout As Short) As Int16

    Structure AbastVB
        Dim registro As Integer
        Dim value As Boolean
        Dim integridade As Boolean
        Dim checksum As Boolean
        Dim encerrante As Double
        Dim total_dinheiro As Double
        Dim total_litros As Double
        Dim PU As Double
        Dim tempo As String

        Dim canal As String
        Dim data As String
        Dim hora As String
        Dim st_full As String
    End Structure

    ''' <summary>
    ''' Becomes True after VB_OpenSocket returns a positive code and False after VB_CloseSocket
    ''' does. It is left unchanged when either call fails.
    ''' </summary>
    Dim mConexaoAberta As Boolean

    Public Sub IniciarComunicacao()
        Dim codigoRetorno As Int16

        ' The host IP goes by reference through AnsiBStrMarshaler, so the library receives an ANSI
        ' string rather than a .NET one.
        codigoRetorno = VB_OpenSocket(MireriaConfig.POSTO_HOSTIP)

        ' Only a positive code counts as an open socket. Zero and negative codes throw, and the
        ' flag keeps its previous value.
        If codigoRetorno > 0 Then
            mConexaoAberta = True
        Else
            Throw New Exception("Não foi possível abrir o socket")
        End If
    End Sub

    Public Sub FecharComunicacao()
        Dim codigoRetorno As Int16

        codigoRetorno = VB_CloseSocket()

        If codigoRetorno > 0 Then
            mConexaoAberta = False
        Else
            Throw New Exception("Não foi possível fechar o Socket")
        End If
    End Sub

    ''' <summary>
    ''' Reads the controller's pending sales into a list. Status 1 carries a sale, and "(0)" inside
    ''' it ends the loop. Status 2 also ends it, and 0 or a negative code throws. Any other code only calls VB_NextSale
    ''' and reads again.
    ''' </summary>
    Public Function GetAbastecimentos() As List(Of PostoAbastecimento)
        Dim lista As New List(Of PostoAbastecimento)

        ' Bracketed because Continue is a Visual Basic keyword.
        Dim [continue] As Short = 0

        Do While True
            ' Reset on every pass so that text from an earlier sale cannot remain if the library
            ' writes nothing.
            Dim retorno As String = String.Empty

            [continue] = VB_ReadSale(retorno)

            Select Case [continue]

                Case = 1
                    ' The library signals an empty queue with a status-1 record whose whole text
                    ' is "(0)". The loop stops before parsing, so that text never reaches the
                    ' Substring calls.
                    If retorno = "(0)" Then
                        Exit Do

                    End If

                    Dim abastecimento As New PostoAbastecimento()
                    With abastecimento
                        ' Fixed offsets with two implied decimals, e.g. "001234" at characters 1–6
                        ' gives 12.34. A record shorter than 47 characters throws
                        ' ArgumentOutOfRangeException, and non-digit text makes CDec throw.
                        .ValorTotal = CDec(retorno.Substring(1, 6)) / 100
                        .Volume = CDec(retorno.Substring(7, 6)) / 100
                        ' The nozzle is kept as its raw two-character text, leading zero included.
                        .Bico = retorno.Substring(23, 2)
                        .EncerranteFinal = CDec(retorno.Substring(37, 10)) / 100
                        ' Derived rather than read: a final totalizer of 1000.50 after 20.00
                        ' litres gives 980.50.
                        .EncerranteInicial = .EncerranteFinal - .Volume
                        ' Time comes from the local clock at the moment of reading, not from the
                        ' record.
                        .HoraAbastecimento = Now.ToString("HHmmss")
                    End With

                    lista.Add(abastecimento)

                Case = 2
                    Exit Do

                Case Is <= 0
                    Throw New Exception("Erro")
            End Select

            ' Reached after each stored sale and for any status above 2, advancing the controller
            ' to its next record. Exit Do and Throw skip this call.
            VB_NextSale()

        Loop

        Return lista

    End Function

End Class
End Namespace
