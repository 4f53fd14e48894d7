Imports System.Runtime.InteropServices

Namespace Fiscal.Posto.Core
''' <summary>
''' Marshals a ByRef String as an ANSI BSTR (a pointer to the text, its byte length in the four bytes
''' before it): what a Declare's ByRef String passes under .NET Framework, and what Mono can't marshal
''' ("string marshalling conversion 35 not implemented"). The buffer is allocated as a BSTR, so the DLL
''' may write into it or replace it; the text is read back by its byte length.
''' </summary>
Public Class AnsiBStrMarshaler
    Implements ICustomMarshaler

    Private Shared ReadOnly Instancia As New AnsiBStrMarshaler

    Public Shared Function GetInstance(cookie As String) As ICustomMarshaler
        Return Instancia
    End Function

    Public Function MarshalManagedToNative(ManagedObj As Object) As IntPtr Implements ICustomMarshaler.MarshalManagedToNative
        If ManagedObj Is Nothing Then Return IntPtr.Zero
        Dim bytes = Text.Encoding.Default.GetBytes(CStr(ManagedObj))
        Dim ptr = Marshal.StringToBSTR(New String(" "c, (bytes.Length + 1) \ 2))
        Marshal.Copy(bytes, 0, ptr, bytes.Length)
        Marshal.WriteInt32(ptr, -4, bytes.Length)
        Return ptr
    End Function

    Public Function MarshalNativeToManaged(pNativeData As IntPtr) As Object Implements ICustomMarshaler.MarshalNativeToManaged
        If pNativeData = IntPtr.Zero Then Return Nothing
        Dim bytes(Marshal.ReadInt32(pNativeData, -4) - 1) As Byte
        Marshal.Copy(pNativeData, bytes, 0, bytes.Length)
        Return Text.Encoding.Default.GetString(bytes)
    End Function

    Public Sub CleanUpNativeData(pNativeData As IntPtr) Implements ICustomMarshaler.CleanUpNativeData
        If pNativeData <> IntPtr.Zero Then Marshal.FreeBSTR(pNativeData)
    End Sub

    Public Sub CleanUpManagedData(ManagedObj As Object) Implements ICustomMarshaler.CleanUpManagedData
    End Sub

    Public Function GetNativeDataSize() As Integer Implements ICustomMarshaler.GetNativeDataSize
        Return -1
    End Function

End Class
End Namespace
