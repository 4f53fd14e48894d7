' Keeps TransacaoTD objects in arrival order in a Queue, and builds an array snapshot only when a
' read needs one. Every change to the queue drops the snapshot. Items are added with Adicionar,
' read by index or with Peek, removed from the front or at a given index, and copied with Clone,
' which clones each item. TEFExceptionTD can only be created from code in the same assembly.
Imports System.Xml.Serialization

Namespace TEF.Core
    Public Class TEFExceptionTD : Inherits ApplicationException
        Friend Sub New(ByVal mensagem As String)
            MyBase.New(mensagem)
        End Sub
        Friend Sub New(ByVal mensagem As String, ByVal inner As Exception)
            MyBase.New(mensagem, inner)
        End Sub
    End Class

    ''' <summary>
    ''' XmlInclude registers TransacaoTD with XmlSerializer so the queued items can be serialized.
    ''' </summary>
    <System.SerializableAttribute(), XmlInclude(GetType(Global.Mireria.DataManager.ModeloTEF.TransacaoTD))> Public Class TransacoesTD
        Inherits Object
        Implements System.Collections.IEnumerable
        Implements System.ICloneable

        Private transacoes As Queue
        ''' <summary>
        ''' This is a cached copy of the queue for indexed reads. Any method that changes the queue
        ''' sets it to Nothing so the next read rebuilds it.
        ''' </summary>
        Private transacoesArray As Object()

        Friend Sub New()
            MyBase.New()
            Me.transacoes = New Queue(10)
        End Sub

        Public Sub Add(ByVal param As Object)

        End Sub
        Friend Sub Adicionar(ByVal transacao As Global.Mireria.DataManager.ModeloTEF.TransacaoTD)
            transacoes.Enqueue(transacao)
            ' Dropping the snapshot here keeps Item from returning a list without the new
            ' transaction.
            Me.transacoesArray = Nothing
        End Sub
        Friend Sub Clear()
            transacoes.Clear()
            Me.transacoesArray = Nothing
        End Sub
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim resultado As New TransacoesTD()
            ' Items come out in queue order, so the copy keeps the same order.
            For Each transacao As Global.Mireria.DataManager.ModeloTEF.TransacaoTD In Me
                resultado.Adicionar(transacao.Clone())
            Next
            Return resultado
        End Function
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.transacoes.GetEnumerator()
        End Function
        Friend Function Peek() As Global.Mireria.DataManager.ModeloTEF.TransacaoTD
            ' This returns the newest entry, not the oldest. For example, with 3 items it reads
            ' index 2. On an empty collection the index is -1 and the array access throws.
            Return Me.Item(Me.transacoes.Count - 1)
        End Function
        Friend Sub Remover()
            ' Dequeue removes the oldest entry and throws when the queue is empty.
            transacoes.Dequeue()
            Me.transacoesArray = Nothing
        End Sub
        Friend Sub Remover(ByVal indice As Integer)
            If Me.transacoesArray Is Nothing Then
                Me.transacoesArray = transacoes.ToArray()
            End If
            transacoes.Clear()
            Dim i As Integer
            ' The queue is rebuilt without the given position. For example, with 3 items and
            ' indice 1, items 0 and 2 remain in order. An index outside the range removes nothing.
            For i = 0 To Me.transacoesArray.Length - 1
                If i <> indice Then
                    transacoes.Enqueue(Me.transacoesArray(i))
                End If
            Next
            If transacoes.Count = 0 Then
                transacoes.Clear()
            End If
            Me.transacoesArray = Nothing
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return transacoes.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal indice As Integer) As Global.Mireria.DataManager.ModeloTEF.TransacaoTD
            Get
                Dim transacao As Global.Mireria.DataManager.ModeloTEF.TransacaoTD
                Try
                    If Me.transacoesArray Is Nothing Then
                        ' The snapshot is built once and then reused until the next change.
                        Me.transacoesArray = transacoes.ToArray()
                    End If
                    transacao = DirectCast(Me.transacoesArray(indice), Global.Mireria.DataManager.ModeloTEF.TransacaoTD)
                Catch ex As Exception
                    Throw
                End Try
                Return transacao
            End Get
        End Property
    End Class

End Namespace
