' Data classes for payment totals. TotaisPorForma is one row holding a document id, a payment
' method, an accumulated value and a date. TotaisPorFormaAgrupado sums values per payment-method
' name in two parallel lists and renders each sum as a text line. PagamentoVenda is a serializable
' read-only record of one payment, filled entirely by its constructor. Option Compare Text makes
' the = string comparisons here case-insensitive.
Option Compare Text

Imports Mireria
Imports CalraRio.Mireria.PreVenda

Namespace Modelos.Dados
''' <summary>
''' Totais por forma. Cada instãncia é uma linha.
''' </summary>
Public Class TotaisPorForma

    Private _idDoc As String
    Private _formaPagto As String
    Private _valorAcumulado As Decimal
    Private _dataAcumulado As Date

    Property IdDoc As String
        Get
            Return _idDoc
        End Get
        Set(ByVal value As String)
            _idDoc = value
        End Set
    End Property

    Property FormaPagamento As String
        Get
            Return _formaPagto
        End Get
        Set(ByVal value As String)
            _formaPagto = value
        End Set
    End Property

    Property ValorAcumulado As Decimal
        Get
            Return _valorAcumulado
        End Get
        Set(ByVal value As Decimal)
            _valorAcumulado = value
        End Set
    End Property

    Property DataAcumulado As Date
        Get
            Return _dataAcumulado
        End Get
        Set(ByVal value As Date)
            _dataAcumulado = value
        End Set
    End Property

    ''' <summary>
    ''' Returns this same instance, not a copy, so changes made through it affect the row itself.
    ''' </summary>
    ReadOnly Property Objeto As TotaisPorForma
        Get
            Return Me
        End Get
    End Property


End Class


Public Class TotaisPorFormaAgrupado

    ''' <summary>
    ''' Parallel lists: index i of formas names the payment method whose total is at index i of
    ''' valores. Add only ever appends to both together.
    ''' </summary>
    Private formas As New ArrayList
    Private valores As New ArrayList

    ''' <summary>
    ''' IndexOf uses Equals, which is case-sensitive, so "Pix" and "PIX" become separate rows. When
    ''' a match exists, the loop finds it with the text comparison and adds to it. Example:
    ''' Add("Cartao", 10) then Add("Cartao", 5.5) leaves one row totalling 15.50.
    ''' </summary>
    Sub Add(ByVal forma As String, ByVal valor As Decimal)
        Dim pos As Integer = formas.IndexOf(forma)
        If pos < 0 Then
            formas.Add(forma)
            valores.Add(valor)
        Else
            Dim qtdFormas As Integer = formas.Count
            For index As Integer = 0 To qtdFormas
                If formas(index).ToString = forma Then
                    valores(index) += (valor)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The lines are rebuilt on every read, in insertion order. Each line is the name, 30 spaces,
    ''' the total with two decimals and a CRLF, so values line up only when the names have equal
    ''' length.
    ''' </summary>
    ReadOnly Property LinhaAcumulada As ArrayList
        Get
            Dim linha As New ArrayList

            For x As Integer = 0 To formas.Count - 1
                linha.Add(formas(x) & Space(30) & CDec(valores(x)).ToString("0.00") & vbCrLf)
            Next

            Return linha
        End Get
    End Property

End Class

End Namespace

Namespace Modelos.Dados
''' <summary>
''' All fields are set once in the constructor and exposed only through getters.
''' </summary>
<Serializable()> _
Public Class PagamentoVenda
    Sub New(formaPagmento As String, nomeCartao As String, parcelas As Int16, valorPago As Double,
             numeroDoc As String, prazo As Int16, vencimento As Date, mostrarTef As Boolean, ByVal cheques As List(Of DataManager.Modelo.Cheque))
        mForma = formaPagmento
        mCartao = nomeCartao
        mParcelas = parcelas
        ' The Double argument is converted to Decimal when stored in mValorPago.
        mValorPago = valorPago
        mDoc = numeroDoc
        mPrazo = prazo
        mVencimento = vencimento
        mMostrarTef = mostrarTef ' INDICADOR DE PAGAMENTO COM CARTOES TEF, CRIADO PARA SEPARAR NO FECF DESCONTANDO DO TOTAL DE FORMAS COM DINHEIRO
        ' The caller's list reference is kept as is, so Cheques returns that same list and changes
        ' made through it are seen here.
        mCheques = cheques
    End Sub
    Private mForma As String
    Private mValorPago As Decimal
    Private mDoc As String
    Private mVencimento As Date
    Private mPrazo As Int16
    Private mCartao As String
    Private mParcelas As Int16
    Private mMostrarTef As Boolean
    Private mCheques As List(Of DataManager.Modelo.Cheque)

    Public ReadOnly Property Forma As String
        Get
            Return mForma
        End Get
    End Property

    Public ReadOnly Property ValorPago As Decimal
        Get
            Return mValorPago
        End Get
    End Property

    Public ReadOnly Property Doc As String
        Get
            Return mDoc
        End Get
    End Property


    Public ReadOnly Property Vencimento As Date
        Get
            ' Only the date part is returned, so the time of day is
            ' dropped.
            Return mVencimento.Date
        End Get
    End Property

    Public ReadOnly Property Prazo As Int16
        Get
            Return mPrazo
        End Get
    End Property

    Public ReadOnly Property Cartao As String
        Get
            Return mCartao
        End Get
    End Property

    Public ReadOnly Property Parcelas As Int16
        Get
            Return mParcelas
        End Get
    End Property

    Public ReadOnly Property MostrarTef As Boolean
        Get
            Return mMostrarTef
        End Get
    End Property

    Public ReadOnly Property Cheques As List(Of DataManager.Modelo.Cheque)
        Get
            Return Me.mCheques
        End Get
    End Property

End Class
End Namespace
