' Holds one cheque received as payment for a sale: the sale, client and seller it belongs to, the
' bank, agency, account and cheque numbers, the amount, due date, payment form and who entered it
' and when. Every property except Vencimento passes its private field straight through with no
' checks. Vencimento hides an unset due date by returning today. Invalidar reports whether the
' bank, cheque and account numbers, the due date and the amount are all present. Because the class
' is serializable and its state lives only in private fields, an unset due date is carried through
' serialization as the Date default, not as today.
Namespace Modelo
    ''' <summary>
    ''' Cheque does not inherit ModeloBase. It carries its own ID and exposes every member as
    ''' Overridable.
    ''' </summary>
    <Serializable()>
    Public Class Cheque
        Private mID As Integer
        Private mCodigoVenda As Integer
        Private mDataVenda As Date
        Private mCodigoCliente As Integer
        Private mVendedor As Integer
        Private mLoja As String
        Private mNumeroCheque As String
        Private mNumeroConta As String
        Private mNumeroBanco As String
        ''' <summary>
        ''' Valor is a Double, so amounts carry binary floating-point rounding and not exact decimal
        ''' cents.
        ''' </summary>
        Private mValor As Double
        ''' <summary>
        ''' Stays at the Date default until a value is assigned. Invalidar reads this field
        ''' directly, because the Vencimento property never returns the default and so could not
        ''' reveal that the due date was never set.
        ''' </summary>
        Private mVencimento As Date
        Private mFormaPagamento As String
        Private mLancamentoUsuario As String
        ''' <summary>
        ''' Unlike Vencimento, this field has no substitution, so an unset entry time reads as the
        ''' Date default, midnight on 1 January of year 1.
        ''' </summary>
        Private mLancamentoDataHora As Date
        Private mPedidoFlag As Boolean
        Private mEmitente As String
        Private mC1 As Integer
        Private mC2 As Integer
        Private mC3 As Integer
        Private mCompensacao As Integer
        Private mNumeroAgencia As String

        Public Overridable Property ID() As Integer
            Get
                Return mID
            End Get
            Set(ByVal Value As Integer)
                mID = Value
            End Set
        End Property

        Public Overridable Property CodigoVenda() As Integer
            Get
                Return mCodigoVenda
            End Get
            Set(ByVal Value As Integer)
                mCodigoVenda = Value
            End Set
        End Property

        Public Overridable Property DataVenda() As Date
            Get
                Return mDataVenda
            End Get
            Set(ByVal Value As Date)
                mDataVenda = Value
            End Set
        End Property

        Public Overridable Property CodigoCliente() As Integer
            Get
                Return mCodigoCliente
            End Get
            Set(ByVal Value As Integer)
                mCodigoCliente = Value
            End Set
        End Property

        Public Overridable Property Vendedor() As Integer
            Get
                Return mVendedor
            End Get
            Set(ByVal Value As Integer)
                mVendedor = Value
            End Set
        End Property

        Public Overridable Property Loja() As String
            Get
                Return mLoja
            End Get
            Set(ByVal Value As String)
                mLoja = Value
            End Set
        End Property

        Public Overridable Property NumeroCheque() As String
            Get
                Return mNumeroCheque
            End Get
            Set(ByVal Value As String)
                mNumeroCheque = Value
            End Set
        End Property

        Public Overridable Property NumeroConta() As String
            Get
                Return mNumeroConta
            End Get
            Set(ByVal Value As String)
                mNumeroConta = Value
            End Set
        End Property

        Public Overridable Property NumeroBanco() As String
            Get
                Return mNumeroBanco
            End Get
            Set(ByVal Value As String)
                mNumeroBanco = Value
            End Set
        End Property

        Public Overridable Property Valor() As Double
            Get
                Return mValor
            End Get
            Set(ByVal Value As Double)
                mValor = Value
            End Set
        End Property

        ''' <summary>
        ''' Reading and writing back changes state. If mVencimento is unset, then setting Vencimento
        ''' = Vencimento stores today's date, and Invalidar then passes the due-date check it failed
        ''' before.
        ''' </summary>
        Public Overridable Property Vencimento() As Date
            Get
                ' An unset due date, the Date default, reads as today at midnight. Callers
                ' therefore never see the empty value through this property.
                If mVencimento = Nothing Then
                    ' Each read is evaluated anew, so an unset due date read just before and just
                    ' after midnight yields two different days.
                    Return Date.Today.Date
                Else
                    Return mVencimento
                End If
            End Get
            Set(ByVal Value As Date)
                ' Assigning Nothing puts the field back to the Date default, which makes Invalidar
                ' return True again.
                mVencimento = Value
            End Set
        End Property

        Public Overridable Property FormaPagamento() As String
            Get
                Return mFormaPagamento
            End Get
            Set(ByVal Value As String)
                mFormaPagamento = Value
            End Set
        End Property

        Public Overridable Property LancamentoUsuario() As String
            Get
                Return mLancamentoUsuario
            End Get
            Set(ByVal Value As String)
                mLancamentoUsuario = Value
            End Set
        End Property

        Public Overridable Property LancamentoDataHora() As Date
            Get
                Return mLancamentoDataHora
            End Get
            Set(ByVal Value As Date)
                mLancamentoDataHora = Value
            End Set
        End Property

        Public Overridable Property PedidoFlag() As Boolean
            Get
                Return mPedidoFlag
            End Get
            Set(ByVal Value As Boolean)
                mPedidoFlag = Value
            End Set
        End Property

        Public Overridable Property Emitente() As String
            Get
                Return mEmitente
            End Get
            Set(ByVal Value As String)
                mEmitente = Value
            End Set
        End Property
        Public Overridable Property C1() As Integer
            Get
                Return mC1
            End Get
            Set(ByVal Value As Integer)
                mC1 = Value
            End Set
        End Property

        Public Overridable Property C2() As Integer
            Get
                Return mC2
            End Get
            Set(ByVal Value As Integer)
                mC2 = Value
            End Set
        End Property

        Public Overridable Property C3() As Integer
            Get
                Return mC3
            End Get
            Set(ByVal Value As Integer)
                mC3 = Value
            End Set
        End Property

        Public Overridable Property Compensacao() As Integer
            Get
                Return mCompensacao
            End Get
            Set(ByVal Value As Integer)
                mCompensacao = Value
            End Set
        End Property

        Public Overridable Property NumeroAgencia() As String
            Get
                Return mNumeroAgencia
            End Get
            Set(ByVal Value As String)
                mNumeroAgencia = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns True when the cheque lacks required data. Empty strings pass the bank, number
        ''' and account checks, because only Nothing is rejected.
        ''' </summary>
        Public Overridable Function Invalidar() As Boolean
            ' The string checks go through the Overridable properties, so a subclass that
            ' overrides NumeroBanco, NumeroCheque or NumeroConta decides what these checks see.
            ' Checks run in order and stop at the first failure.
            If IsNothing(Me.NumeroBanco) Then
                Return True
            End If

            If IsNothing(Me.NumeroCheque) Then
                Return True
            End If

            If IsNothing(Me.NumeroConta) Then
                Return True
            End If

            ' This compares the field and not the property. Vencimento would return today here and
            ' the check could never fail.
            If mVencimento = Nothing Then
                Return True
            End If

            ' Comparing a Double with Nothing means comparing with 0, so a cheque with zero value
            ' counts as invalid.
            If Me.Valor = Nothing Then
                Return True
            End If

            ' Reaching this line means all five checks passed. The amount check rejects only
            ' exactly 0, so a negative value such as -10.0 passes. CodigoVenda, CodigoCliente,
            ' Emitente, NumeroAgencia and the other fields are not examined at all.
            Return False
        End Function


    End Class
End Namespace
