' A singleton facade that forwards each public operation, by reflection and under its own method
' name, to the one TEFGenerico object it holds for its lifetime. Each public method packs its
' arguments into an object array and hands them to an Invocar overload. On failure it unwraps the
' reflection wrapper, so callers get the handler's own exception, tagged in Data with the failing
' method. The single-Pedido ConcluirVenda overloads save ECF.GrandeTotal through PAFCore when
' MireriaConfig.HabilitarPAFECF is set. DocumentosPendentes has the ECF verify its state, and the
' print methods bracket printing with BloquearTeclado(True) and BloquearTeclado(False).
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Fiscal.ECF
Imports CalraRio.Mireria.TEF
Imports CalraRio.Mireria.TEF.Comum
Imports Mireria.DataManager.Modelo
Imports Mireria.Configuracao
Imports Mireria.DataManager.ModeloTEF
Imports CalraRio.Mireria.Util
Imports System.Reflection

Namespace TEF

Public Class TEFDiscado
    ''' <summary>
    ''' Created with the instance, and TEFDiscado is a singleton, so every forwarded call in the
    ''' process reaches this same TEFGenerico object and any state it keeps persists between calls.
    ''' </summary>
    Dim mTefGenerico As New TEFGenerico

    ''' <summary>
    ''' Single point that supplies the reflection target; every Invocar overload gets the object
    ''' from here.
    ''' </summary>
    Private Function GetObjecto() As Object
        Return mTefGenerico
    End Function

    Private Sub Invocar(ByVal metodo As String)
        Dim obj As Object
        Dim oType As Type

        obj = GetObjecto()
        ' Resolves the target type from ToString, which yields the full type name only while
        ' TEFGenerico does not override ToString; Type.GetType with an unqualified name searches
        ' only the calling assembly and the core library.
        oType = System.Type.GetType(obj.ToString)
        ' No arguments are passed, so only a parameterless method of that name matches; a missing
        ' method raises MissingMethodException rather than TargetInvocationException.
        oType.InvokeMember(metodo, BindingFlags.InvokeMethod, Nothing, obj, Nothing)
    End Sub

    Private Sub Invocar(ByVal metodo As String, ByRef retorno As Object)
        Dim obj As Object
        Dim oType As Type

        obj = GetObjecto()
        oType = System.Type.GetType(obj.ToString)
        retorno = oType.InvokeMember(metodo, BindingFlags.InvokeMethod, Nothing, obj, Nothing)
    End Sub

    ''' <summary>
    ''' The caller's array is handed to InvokeMember, which writes the final values of the target's
    ''' ByRef parameters back into it; ImprimirRecebimento reads them from there afterwards.
    ''' </summary>
    Private Sub Invocar(ByVal metodo As String, ByRef parametros() As Object, ByRef retorno As Object)
        Dim obj As Object
        Dim oType As Type

        obj = GetObjecto()
        oType = System.Type.GetType(obj.ToString)
        retorno = oType.InvokeMember(metodo, BindingFlags.InvokeMethod, Nothing, obj, parametros)
    End Sub

    ''' <summary>
    ''' Variant with arguments whose target return value is discarded.
    ''' </summary>
    Private Sub Invocar(ByVal metodo As String, ByVal parametros() As Object)
        Dim obj As Object
        Dim oType As Type

        obj = GetObjecto()
        oType = System.Type.GetType(obj.ToString)
        oType.InvokeMember(metodo, BindingFlags.InvokeMethod, Nothing, obj, parametros)
    End Sub


    Public Sub BloquearTeclado(ByVal bloquear As Boolean)
        Try
            ' GetCurrentMethod().Name yields "BloquearTeclado", so TEFGenerico needs a method of
            ' that name taking one Boolean; every public method below follows the same
            ' name-matching rule.
            Invocar(MethodBase.GetCurrentMethod().Name, New Object() {bloquear})
        Catch ex As System.Reflection.TargetInvocationException
            ' Reflection wraps handler errors in TargetInvocationException; the inner exception is
            ' rethrown so callers see the real error, tagged with its origin, e.g.
            ' "CalraRio.Mireria.TEF.TEFDiscado.BloquearTeclado".
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            Throw ex.InnerException
        Catch ex As System.Exception
            ' Failures outside the invoked method, such as MissingMethodException for an unmatched
            ' name or signature, arrive here unwrapped and get the same Data tag before being
            ' rethrown.
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.Data.Add(chave, chave)
            Throw ex
        End Try
    End Sub

    Public Sub ConcluirVenda(ByRef venda As Pedido, ByVal cartao As Cartao)
        Try
            Invocar(MethodBase.GetCurrentMethod().Name, New Object() {venda, cartao})

            ' Reached only when the forwarded call returned normally, so a failed conclusion
            ' stores no grand total; GrandeTotal is read from the ECF after TEFGenerico has
            ' finished.
            If MireriaConfig.HabilitarPAFECF Then
                PAFCore.GetInstancia.SalvarGTAtual(ECF.GetInstancia.GrandeTotal)
            End If
        Catch ex As System.Reflection.TargetInvocationException
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            Throw ex.InnerException
        Catch ex As System.Exception
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.Data.Add(chave, chave)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Behaves like the card overload, including the conditional grand-total save, but forwards
    ''' only the Pedido.
    ''' </summary>
    Public Sub ConcluirVenda(ByRef venda As Pedido)
        Try
            Invocar(MethodBase.GetCurrentMethod().Name, New Object() {venda})

            If MireriaConfig.HabilitarPAFECF Then
                PAFCore.GetInstancia.SalvarGTAtual(ECF.GetInstancia.GrandeTotal)
            End If

        Catch ex As System.Reflection.TargetInvocationException
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            Throw ex.InnerException
        Catch ex As System.Exception
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.Data.Add(chave, chave)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the two other overloads, this one saves no ECF grand total after the call.
    ''' </summary>
    Public Sub ConcluirVenda(ByRef venda As Pedido, ByVal transcaoes As List(Of TransacaoTD))
        Try
            Invocar(MethodBase.GetCurrentMethod().Name, New Object() {venda, transcaoes})
        Catch ex As System.Reflection.TargetInvocationException
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            Throw ex.InnerException
        Catch ex As System.Exception
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.Data.Add(chave, chave)
            Throw ex
        End Try
    End Sub

    Public Function AprovarVenda(ByVal rede As String, ByVal valor As Decimal, ByVal aprovarAnterior As Boolean) As TransacaoTD
        Try
            Dim transacao As TransacaoTD = Nothing
            ' Uses the overload that captures the target's result; whatever the TEFGenerico method
            ' returns, Nothing included, reaches the caller unchanged.
            Invocar(MethodBase.GetCurrentMethod().Name, New Object() {rede, valor, aprovarAnterior}, transacao)
            Return transacao
        Catch ex As System.Reflection.TargetInvocationException
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            ' Of all the methods here, only this one logs: the whole TargetInvocationException,
            ' wrapper included, goes to LogException.Main before the inner exception is rethrown.
            LogException.Main(ex, "", True)
            Throw ex.InnerException
        Catch ex As System.Exception
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.Data.Add(chave, chave)
            Throw ex
        End Try
    End Function

    Public Sub NaoConfirmarTransacoes(ByVal transacoes As List(Of TransacaoTD))
        Try
            Invocar(MethodBase.GetCurrentMethod().Name, New Object() {transacoes})
        Catch ex As System.Reflection.TargetInvocationException
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            Throw ex.InnerException
        Catch ex As System.Exception
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.Data.Add(chave, chave)
            Throw ex
        End Try
    End Sub

    Public Sub DocumentosPendentes()
        Try
            Invocar(MethodBase.GetCurrentMethod().Name)

            ' The ECF state check runs only after the forwarded call returned without error.
            ECF.GetInstancia.VerificarEstado()
        Catch ex As System.Reflection.TargetInvocationException
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            Throw ex.InnerException
        Catch ex As System.Exception
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.Data.Add(chave, chave)
            Throw ex
        End Try
    End Sub

    Public Sub ImprimirDuplicata(ByVal buffer As MensagemDuplicata)
        Try
            ' This call also goes through reflection; if it throws, the Finally block still calls
            ' BloquearTeclado(False).
            BloquearTeclado(True)

            Dim cont As Integer

            ' One pass per configured copy. With Vendas_DuplicataVias = 2, the buffer is labelled
            ' "1ª Via", rebuilt and printed, then labelled "2ª Via". A value of 0 or less prints
            ' nothing but still locks and unlocks.
            For cont = 1 To MireriaConfig.Vendas_DuplicataVias
                buffer.ImprimirVia = cont & "ª Via"

                ' Rebuilt after each ImprimirVia change; the same buffer object is sent on every
                ' pass.
                buffer.MontarBuffer()
                Invocar(MethodBase.GetCurrentMethod().Name, New Object() {buffer})
            Next
        Catch ex As System.Reflection.TargetInvocationException
            ' Only reflection-wrapped errors are tagged here; any other exception passes through
            ' untagged once the Finally block has run.
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            Throw ex.InnerException
        Finally
            BloquearTeclado(False)
        End Try
    End Sub

    ''' <summary>
    ''' A single print with the same keyboard lock and unlock as ImprimirDuplicata, and the same
    ''' narrower catch.
    ''' </summary>
    Public Sub ImprimirConferenciaPedido(ByVal buffer As MensagemConferenciaPedido)
        Try
            BloquearTeclado(True)

            Invocar(MethodBase.GetCurrentMethod().Name, New Object() {buffer})
        Catch ex As System.Reflection.TargetInvocationException
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            Throw ex.InnerException
        Finally
            BloquearTeclado(False)
        End Try
    End Sub

    Public Sub ImprimirRecebimento(ByVal cartao As Cartao, Optional ByRef mTransacao As TransacaoTD = Nothing)
        Try
            Dim obj As New Object
            ' Held in a named array instead of built inline because the target may replace both
            ' entries through ByRef parameters, and they are read back below.
            Dim parametros() As Object = New Object() {cartao, mTransacao}
            Invocar(MethodBase.GetCurrentMethod().Name, parametros, obj)
            ' cartao is ByVal, so this reassignment stays local; the Parcelas assignment below
            ' acts on whatever the target left in slot 0, for example setting Parcelas to 3 when
            ' QuantidadeParcelas is 3.
            cartao = CType(parametros(0), Cartao)
            ' Copied back through the ByRef parameter so the caller sees the transaction the
            ' target produced; if it is Nothing, the next line raises a NullReferenceException,
            ' which the general catch tags and rethrows.
            mTransacao = CType(parametros(1), TransacaoTD)
            cartao.Parcelas = mTransacao.QuantidadeParcelas

        Catch ex As System.Reflection.TargetInvocationException
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            Throw ex.InnerException
        Catch ex As System.Exception
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.Data.Add(chave, chave)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' IniciarAdministrativo, TransacaoCancelamento and ImprimirTransacoesAdm are plain forwards:
    ''' arguments pass through unchanged and nothing runs after the call.
    ''' </summary>
    Public Sub IniciarAdministrativo(ByVal rede As String)
        Try
            Invocar(MethodBase.GetCurrentMethod().Name, New Object() {rede})
        Catch ex As System.Reflection.TargetInvocationException
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            Throw ex.InnerException
        Catch ex As System.Exception
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.Data.Add(chave, chave)
            Throw ex
        End Try
    End Sub

    Public Sub TransacaoCancelamento(ByVal cnc As TransacaoTD)
        Try
            Invocar(MethodBase.GetCurrentMethod().Name, New Object() {cnc})
        Catch ex As System.Reflection.TargetInvocationException
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            Throw ex.InnerException
        Catch ex As System.Exception
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.Data.Add(chave, chave)
            Throw ex
        End Try
    End Sub

    Public Sub ImprimirTransacoesAdm(ByVal transacoes As List(Of TransacaoTD), ByVal gerencial As Boolean)
        Try
            Invocar(MethodBase.GetCurrentMethod().Name, New Object() {transacoes, gerencial})
        Catch ex As System.Reflection.TargetInvocationException
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.InnerException.Data.Add(chave, chave)
            Throw ex.InnerException
        Catch ex As System.Exception
            Dim chave As String = String.Format("{0}.{1}", Me.ToString(), MethodBase.GetCurrentMethod().Name)
            ex.Data.Add(chave, chave)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Holds the one instance, created on the first GetInstancia call.
    ''' </summary>
    Private Shared instancia As TEFDiscado

    ''' <summary>
    ''' Private so that GetInstancia is the only way to obtain an instance.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared Function GetInstancia() As TEFDiscado
        ' Creates the instance on first use; later calls return the same object and therefore the
        ' same TEFGenerico.
        If (instancia Is Nothing) Then
            instancia = New TEFDiscado
        End If
        Return instancia
    End Function


End Class

End Namespace
