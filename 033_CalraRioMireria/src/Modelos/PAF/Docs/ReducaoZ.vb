' Holds the figures of a Z reduction and looks up its tax totalizer entries by type code.
' ReducaoZTributos carries one entry: an index, a Tipo code and an amount. ReducaoZ holds the
' dates, counters and amounts, plus an ArrayList of those entries that callers fill through
' Tributos. Each *_Valor and *_Contador property walks that list in order and takes the first
' entry whose Tipo equals its fixed code. Because of Option Compare Text, every string =
' comparison here ignores case. Several amounts are set in hundredths and read in units, so setter
' input and getter output differ in scale.
Option Compare Text

Namespace Modelos.PAF.Docs
''' <summary>
''' One tax totalizer entry of a Z reduction, looked up in ReducaoZ by its Tipo code.
''' </summary>
Public Class ReducaoZTributos

    ''' <summary>
    ''' Position of this totalizer, returned unchanged by the *_Contador lookups in ReducaoZ.
    ''' </summary>
    Private mIndice As Integer
    ''' <summary>
    ''' Matched whole by ReducaoZ; duplicates may be added, but only the first in list order is ever
    ''' read.
    ''' </summary>
    Private mTipo As String
    ''' <summary>
    ''' Held as a number, so the text passed to Valor must convert or the assignment fails.
    ''' </summary>
    Private mValor As Decimal

    ''' <summary>
    ''' Leaves Indice at 0, mValor at 0 and Tipo at Nothing; a Nothing Tipo compares unequal to
    ''' every code ReducaoZ looks for, so such an entry is never found.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' valor is already Decimal, so no text conversion happens here, unlike the Valor setter.
    ''' </summary>
    Sub New(ByVal indice As Integer, ByVal tipo As String, ByVal valor As Decimal)
        mIndice = indice
        mTipo = tipo
        mValor = valor
    End Sub

    Public Property Indice() As Integer
        Get
            Return mIndice
        End Get
        Set(value As Integer)
            mIndice = value
        End Set
    End Property

    Public Property Tipo() As String
        Get
            Return mTipo
        End Get
        Set(value As String)
            mTipo = value
        End Set
    End Property

    ''' <summary>
    ''' Valor is held as Decimal but exposed as String: setting it converts the text, so the text
    ''' must be numeric, and reading returns the number as text.
    ''' </summary>
    Public Property Valor() As String
        Get
            ' The implicit Decimal-to-String conversion uses the current culture, so 12.5 may come
            ' back as "12,5" where the comma is the decimal separator.
            Return mValor
        End Get
        Set(value As String)
            ' The implicit String-to-Decimal conversion throws InvalidCastException for
            ' non-numeric text, and mValor then keeps its old value.
            mValor = value
        End Set
    End Property

End Class
''' <summary>
''' Figures of one Z reduction. Several amounts are stored in hundredths and divided by 100 on read:
''' CancelamentoICMS, CancelamentoISSQN, DescontoICMS, OperacoesNaoFiscais and every *_Valor
''' property. All other amounts read back exactly as set.
''' </summary>
Public Class ReducaoZ

    Public Sub New()
        ' Tributos starts empty, so each *_Valor property returns 0 and each *_Contador returns 0
        ' until entries are added.
        Me.mTributos = New ArrayList
    End Sub
    Private mDataEmissao As Date
    Private mHoraEmissao As Date
    Private mDataMovimento As Date
    ''' <summary>
    ''' Kept as text, so leading zeros survive and no numeric ordering or arithmetic is applied.
    ''' </summary>
    Private mCOOInicial, mCOOFinal As String
    Private mCRZ As String
    Private mCRO As String
    Private mGNF As String
    Private mCDC As String
    Private mNFC As String
    Private mGRG As String
    Private mCCF As String
    Private mCFC As String
    Private mNCN As String
    Private mTotalizadorGeral As Decimal
    ''' <summary>
    ''' Raw hundredths; the CancelamentoICMS getter does the division, so code reading this field
    ''' directly sees 100 times the property value.
    ''' </summary>
    Private mCancelamentoICMS As Decimal
    Private mCancelamentoISSQN As Decimal
    Private mCancelamentoNaoFiscal As Decimal
    Private mDescontoICMS As Decimal
    Private mDescontoISSQN As Decimal
    Private mDescontoNaoFiscal As Decimal
    Private mAcrescimoICMS As Decimal
    Private mAcrescimoISSQN As Decimal
    Private mAcrescimoNaoFiscal As Decimal
    ''' <summary>
    ''' Untyped list: each lookup casts every element to ReducaoZTributos while iterating, so an
    ''' element of any other type throws InvalidCastException.
    ''' </summary>
    Private mTributos As ArrayList
    Private mF As Decimal
    Private mI As Decimal
    Private mN As Decimal
    Private mFS As Decimal
    Private mIS As Decimal
    Private mNS As Decimal
    Private mOperacoesNaoFiscais As Decimal

    Public Property DataEmissao As Date
        Get
            Return Me.mDataEmissao
        End Get
        Set(ByVal value As Date)
            Me.mDataEmissao = value
        End Set
    End Property

    Public Property HoraEmissao As Date
        Get
            Return Me.mHoraEmissao
        End Get
        Set(ByVal value As Date)
            Me.mHoraEmissao = value
        End Set
    End Property

    Public Property DataMovimento As Date
        Get
            Return Me.mDataMovimento
        End Get
        Set(ByVal value As Date)
            Me.mDataMovimento = value
        End Set
    End Property

    Public Property COOInicial As String
        Get
            Return Me.mCOOInicial
        End Get
        Set(ByVal value As String)
            Me.mCOOInicial = value
        End Set
    End Property

    Public Property COOFinal As String
        Get
            Return Me.mCOOFinal
        End Get
        Set(ByVal value As String)
            Me.mCOOFinal = value
        End Set
    End Property

    Public Property CRZ As String
        Get
            Return Me.mCRZ
        End Get
        Set(ByVal value As String)
            Me.mCRZ = value
        End Set
    End Property

    Public Property CRO As String
        Get
            Return Me.mCRO
        End Get
        Set(ByVal value As String)
            Me.mCRO = value
        End Set
    End Property

    Public Property GNF As String
        Get
            Return Me.mGNF
        End Get
        Set(ByVal value As String)
            Me.mGNF = value
        End Set
    End Property

    Public Property CDC As String
        Get
            Return Me.mCDC
        End Get
        Set(ByVal value As String)
            Me.mCDC = value
        End Set
    End Property

    Public Property NFC As String
        Get
            Return Me.mNFC
        End Get
        Set(ByVal value As String)
            Me.mNFC = value
        End Set
    End Property

    Public Property GRG As String
        Get
            Return Me.mGRG
        End Get
        Set(ByVal value As String)
            Me.mGRG = value
        End Set
    End Property

    Public Property CCF As String
        Get
            Return Me.mCCF
        End Get
        Set(ByVal value As String)
            Me.mCCF = value
        End Set
    End Property

    Public Property NCN As String
        Get
            Return Me.mNCN
        End Get
        Set(ByVal value As String)
            Me.mNCN = value
        End Set
    End Property

    Public Property TotalizadorGeral As Decimal
        Get
            Return Me.mTotalizadorGeral
        End Get
        Set(ByVal value As Decimal)
            Me.mTotalizadorGeral = value
        End Set
    End Property

    ''' <summary>
    ''' The setter takes hundredths and the getter returns units: setting 1250 reads back 12.50.
    ''' Copying the read value back into the setter divides it by 100 a second time.
    ''' </summary>
    Public Property CancelamentoICMS As Decimal
        Get
            ' Decimal division keeps cents exact: 1255 reads back as 12.55.
            Return Me.mCancelamentoICMS / 100
        End Get
        Set(ByVal value As Decimal)
            Me.mCancelamentoICMS = value
        End Set
    End Property

    Public Property CancelamentoISSQN As Decimal
        Get
            ' Same hundredths scaling as CancelamentoICMS: 700 reads back as 7.
            Return Me.mCancelamentoISSQN / 100
        End Get
        Set(ByVal value As Decimal)
            Me.mCancelamentoISSQN = value
        End Set
    End Property

    Public Property CancelamentoNaoFiscal As Decimal
        Get
            ' Not scaled, even though the ICMS and ISSQN cancellations next to it are.
            Return Me.mCancelamentoNaoFiscal
        End Get
        Set(ByVal value As Decimal)
            Me.mCancelamentoNaoFiscal = value
        End Set
    End Property

    Public Property DescontoICMS As Decimal
        Get
            ' Divided by 100 like CancelamentoICMS, while DescontoISSQN and DescontoNaoFiscal are
            ' not.
            Return Me.mDescontoICMS / 100
        End Get
        Set(ByVal value As Decimal)
            Me.mDescontoICMS = value
        End Set
    End Property

    ''' <summary>
    ''' No division here, unlike DescontoICMS: this value reads back exactly as it was set.
    ''' </summary>
    Public Property DescontoISSQN As Decimal
        Get
            Return Me.mDescontoISSQN
        End Get
        Set(ByVal value As Decimal)
            Me.mDescontoISSQN = value
        End Set
    End Property

    Public Property DescontoNaoFiscal As Decimal
        Get
            Return Me.mDescontoNaoFiscal
        End Get
        Set(ByVal value As Decimal)
            Me.mDescontoNaoFiscal = value
        End Set
    End Property

    Public Property AcrescimoICMS As Decimal
        Get
            ' Returned as set; none of the three surcharge amounts is scaled.
            Return Me.mAcrescimoICMS
        End Get
        Set(ByVal value As Decimal)
            Me.mAcrescimoICMS = value
        End Set
    End Property

    Public Property AcrescimoISSQN As Decimal
        Get
            Return Me.mAcrescimoISSQN
        End Get
        Set(ByVal value As Decimal)
            Me.mAcrescimoISSQN = value
        End Set
    End Property

    Public Property AcrescimoNaoFiscal As Decimal
        Get
            Return Me.mAcrescimoNaoFiscal
        End Get
        Set(ByVal value As Decimal)
            Me.mAcrescimoNaoFiscal = value
        End Set
    End Property

    Public Property Tributos As ArrayList
        Get
            Return Me.mTributos
        End Get
        Set(ByVal value As ArrayList)
            ' Stores the caller's list reference, so later changes to that list show up in the
            ' lookups. Setting Nothing makes every *_Valor and *_Contador throw
            ' NullReferenceException when its For Each starts.
            Me.mTributos = value
        End Set
    End Property

    ''' <summary>
    ''' The first entry whose Tipo is "F" wins; later duplicates are ignored. Tipo is compared as a
    ''' whole string, so "FS" does not match. Option Compare Text also matches "f". A Valor of
    ''' "1500" returns 15.
    ''' </summary>
    Public ReadOnly Property F_Valor As Decimal
        Get
            For Each item As ReducaoZTributos In Me.Tributos
                If item.Tipo = "F" Then
                    ' Valor is text; dividing converts it to a number under the current culture.
                    Return item.Valor / 100
                End If
            Next
            ' Reached when no entry has Tipo "F", including when the list is empty.
            Return 0
        End Get

    End Property

    ''' <summary>
    ''' With no matching entry the getter ends without Return and yields the Integer default, 0.
    ''' </summary>
    Public ReadOnly Property F_Contador As Integer
        Get
            For Each item As ReducaoZTributos In Me.Tributos
                If item.Tipo = "F" Then
                    ' Returns the entry's position, not its amount. An Indice of 0 cannot be told
                    ' apart from a missing entry.
                    Return item.Indice
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property I_Valor As Decimal
        Get
            For Each item As ReducaoZTributos In Me.Tributos
                If item.Tipo = "I" Then
                    ' String divided by Integer is computed as Double and converted to Decimal on
                    ' return, so an entry with Valor "1500" yields 15.
                    Return item.Valor / 100
                End If
            Next
            ' No "I" entry, or an empty list, gives 0.
            Return 0
        End Get

    End Property

    ''' <summary>
    ''' Same lookup as F_Contador but for code "I"; with no match the result is the Integer default,
    ''' 0.
    ''' </summary>
    Public ReadOnly Property I_Contador As Integer
        Get
            For Each item As ReducaoZTributos In Me.Tributos
                If item.Tipo = "I" Then
                    Return item.Indice
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property N_Valor As Decimal
        Get
            For Each item As ReducaoZTributos In Me.Tributos
                ' Whole-string match on "N", so entries coded "NS" are skipped here and only feed
                ' NS_Valor.
                If item.Tipo = "N" Then
                    Return item.Valor / 100
                End If
            Next
            Return 0
        End Get

    End Property

    ''' <summary>
    ''' First "N" entry's Indice, or 0 when none exists.
    ''' </summary>
    Public ReadOnly Property N_Contador As Integer
        Get
            For Each item As ReducaoZTributos In Me.Tributos
                If item.Tipo = "N" Then
                    Return item.Indice
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property FS_Valor As Decimal
        Get
            For Each item As ReducaoZTributos In Me.Tributos
                ' Needs both letters; an "F" entry does not match, and under Option Compare Text
                ' "fs" does.
                If item.Tipo = "FS" Then
                    Return item.Valor / 100
                End If
            Next
            Return 0
        End Get

    End Property

    ''' <summary>
    ''' Returns the Indice of the first "FS" entry, or 0 if there is none.
    ''' </summary>
    Public ReadOnly Property FS_Contador As Integer
        Get
            For Each item As ReducaoZTributos In Me.Tributos
                If item.Tipo = "FS" Then
                    Return item.Indice
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property IS_Valor As Decimal
        Get
            For Each item As ReducaoZTributos In Me.Tributos
                ' Matches "IS" only, not "I". As in the other getters, the text Valor is divided
                ' by 100, so "250" gives 2.5.
                If item.Tipo = "IS" Then
                    Return item.Valor / 100
                End If
            Next
            Return 0
        End Get

    End Property

    ''' <summary>
    ''' First "IS" entry's Indice, or 0 when absent.
    ''' </summary>
    Public ReadOnly Property IS_Contador As Integer
        Get
            For Each item As ReducaoZTributos In Me.Tributos
                If item.Tipo = "IS" Then
                    Return item.Indice
                End If
            Next
        End Get
    End Property


    Public ReadOnly Property NS_Valor As Decimal
        Get
            For Each item As ReducaoZTributos In Me.Tributos
                ' Whole-string match on "NS"; an "N" entry never satisfies it.
                If item.Tipo = "NS" Then
                    Return item.Valor / 100
                End If
            Next
            Return 0
        End Get

    End Property

    ''' <summary>
    ''' Same lookup pattern as the other counters, for code "NS"; 0 when no entry matches.
    ''' </summary>
    Public ReadOnly Property NS_Contador As Integer
        Get
            For Each item As ReducaoZTributos In Me.Tributos
                If item.Tipo = "NS" Then
                    Return item.Indice
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Stored in hundredths like the ICMS cancellation: 2500 reads back as 25.
    ''' </summary>
    Public Property OperacoesNaoFiscais As Decimal
        Get
            Return Me.mOperacoesNaoFiscais / 100
        End Get
        Set(ByVal value As Decimal)
            ' Stores the value exactly as passed; scaling happens only in the getter, so pass
            ' hundredths.
            Me.mOperacoesNaoFiscais = value
        End Set
    End Property
End Class


End Namespace
