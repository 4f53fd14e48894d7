Imports System.Runtime.InteropServices
Imports System.Text

Namespace Scope
    ''' <summary>
    ''' Declarations of the Scope client library (Scope.dll). The high-level calls start an
    ''' operation; ScopeStatus then tells what it waits for (a value to collect, a receipt, a
    ''' message, or the end), ScopeGetParam/ScopeResumeParam take and answer each step.
    ''' </summary>
    Public Class ScopeDef
        Private Const LIB_SCOPE As String = "Scope.dll"

        ''' <summary>How the application answers a step in ScopeResumeParam.</summary>
        Public Enum eACAO_APL As Integer
            ACAO_PROXIMO = 0
            ACAO_ANTERIOR = 1
            ACAO_CANCELAR = 2
        End Enum

        ''' <summary>The texts of a step: Op1/Op2 for the operator, Cl1/Cl2 for the customer.</summary>
        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
        Public Structure stCOLETA_MSG
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public Op1 As String
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public Op2 As String
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public Cl1 As String
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public Cl2 As String
        End Structure

        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
        Public Structure stPARAM_COLETA
            Public Bandeira As UShort
            Public FormatoDado As UShort
            Public TamanhoMinimo As UShort
            Public TamanhoMaximo As UShort
            Public ParamColeta As stCOLETA_MSG
        End Structure

        <DllImport(LIB_SCOPE)> Public Shared Function ScopeOpen(<MarshalAs(UnmanagedType.LPStr)> Modo As String, <MarshalAs(UnmanagedType.LPStr)> Empresa As String, <MarshalAs(UnmanagedType.LPStr)> Filial As String, <MarshalAs(UnmanagedType.LPStr)> PDV As String) As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeClose() As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeAbreSessaoTEF() As Integer
        End Function
        ''' <summary>Acao 1 confirms the session's transactions, 0 undoes them; Desfez tells whether they were undone.</summary>
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeFechaSessaoTEF(Acao As Integer, ByRef Desfez As Integer) As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeCompraCartaoCredito(<MarshalAs(UnmanagedType.LPStr)> Valor As StringBuilder, <MarshalAs(UnmanagedType.LPStr)> TxServico As StringBuilder) As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeCompraCartaoDebito(<MarshalAs(UnmanagedType.LPStr)> Valor As StringBuilder) As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeResumoVendas() As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeReimpressaoComprovante() As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeRecargaCelular() As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeCancelamento(<MarshalAs(UnmanagedType.LPStr)> Valor As StringBuilder, <MarshalAs(UnmanagedType.LPStr)> TxServico As StringBuilder) As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeStatus() As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeGetParam(TipoParam As Integer, ByRef Param As stPARAM_COLETA) As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeResumeParam(TipoParam As Integer, <MarshalAs(UnmanagedType.LPStr)> Param As StringBuilder, TamParam As Short, Acao As eACAO_APL) As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeGetLastMsg(ByRef Msg As stCOLETA_MSG) As Integer
        End Function
        ''' <summary>A handle (above 65535) to the fields of the last transaction, or an error code.</summary>
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeObtemHandle(Desloc As Integer) As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeObtemCampoExt(Handle As Integer, Campos As Integer, Campos2 As Integer, Delimitador As Char, <MarshalAs(UnmanagedType.LPStr)> Buffer As StringBuilder) As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopeGetCupomEx(CapBuffer As UShort, <MarshalAs(UnmanagedType.LPStr)> Buffer As StringBuilder, CapCliente As UShort, <MarshalAs(UnmanagedType.LPStr)> CupomCliente As StringBuilder, CapLoja As UShort, <MarshalAs(UnmanagedType.LPStr)> CupomLoja As StringBuilder, CapReduzido As UShort, <MarshalAs(UnmanagedType.LPStr)> CupomReduzido As StringBuilder, ByRef NumeroLinhasReduzido As Byte) As Integer
        End Function
        <DllImport(LIB_SCOPE)> Public Shared Function ScopePPDisplay(<MarshalAs(UnmanagedType.LPStr)> Mensagem As String) As Integer
        End Function
    End Class
End Namespace
