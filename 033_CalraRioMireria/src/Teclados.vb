''' <summary>
''' The touch screens' keypads. Their keys never take the focus, so what they type lands in the
''' box that has it.
''' </summary>
Friend NotInheritable Class TecladoTeclas

    ''' <summary>A grid of keys (Nothing leaves a cell empty); each key's Tag holds its text.</summary>
    Public Shared Function Grade(linhas As String()(), rotulos As Dictionary(Of String, String), clique As EventHandler) As TableLayoutPanel
        Dim colunas = linhas.Max(Function(l) l.Length)
        Dim painel As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = colunas, .RowCount = linhas.Length}
        For c = 1 To colunas
            painel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F / colunas))
        Next
        For l = 0 To linhas.Length - 1
            painel.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F / linhas.Length))
            For c = 0 To linhas(l).Length - 1
                Dim tecla = linhas(l)(c)
                If tecla Is Nothing Then Continue For
                Dim botao As New Util.Controles.BotaoSemFoco With {.Dock = DockStyle.Fill, .Tag = tecla, .Name = "bt" & tecla,
                    .Text = If(rotulos IsNot Nothing AndAlso rotulos.ContainsKey(tecla), rotulos(tecla), tecla)}
                AddHandler botao.Click, clique
                painel.Controls.Add(botao, c, l)
            Next
        Next
        Return painel
    End Function

    Public Shared Function Botao(grade As TableLayoutPanel, tecla As String) As Control
        Return grade.Controls.Cast(Of Control)().FirstOrDefault(Function(b) CStr(b.Tag) = tecla)
    End Function

End Class

''' <summary>Numeric keypad: raises TeclaPressionada with each key in SendKeys notation.</summary>
Public Class Teclado_L2_6
    Inherits UserControl

    Public Event TeclaPressionada(teclaPressionada As String)

    Private ReadOnly mGrade As TableLayoutPanel

    Public Sub New()
        mGrade = TecladoTeclas.Grade({New String() {"7", "8", "9"}, New String() {"4", "5", "6"}, New String() {"1", "2", "3"},
                                      New String() {",", "0", "{BACKSPACE}"}, New String() {"{ESCAPE}", Nothing, "{ENTER}"}},
                                     New Dictionary(Of String, String) From {{"{BACKSPACE}", "←"}, {"{ESCAPE}", "Esc"}, {"{ENTER}", "Enter"}},
                                     Sub(s, e) RaiseEvent TeclaPressionada(CStr(CType(s, Control).Tag)))
        Controls.Add(mGrade)
    End Sub

    ''' <summary>Whether the comma key is shown.</summary>
    Private mUC_ExibirVirgula As Boolean = True
    Public Property UC_ExibirVirgula As Boolean
        Get
            Return mUC_ExibirVirgula
        End Get
        Set(value As Boolean)
            mUC_ExibirVirgula = value
            TecladoTeclas.Botao(mGrade, ",").Visible = value
        End Set
    End Property

End Class

''' <summary>The same numeric keypad, for the combo's quantity.</summary>
Public Class Teclado_L2_7
    Inherits Teclado_L2_6
End Class

''' <summary>Alphanumeric keypad: raises TeclaPressionada with each key in SendKeys notation.</summary>
Public Class Teclado_L3
    Inherits UserControl

    Public Event TeclaPressionada(teclaPressionada As String)

    Public Sub New()
        Dim linha = Function(teclas As String) teclas.Select(Function(t) CStr(t)).ToArray()
        Controls.Add(TecladoTeclas.Grade({linha("1234567890"), linha("QWERTYUIOP"), linha("ASDFGHJKL,"), linha("ZXCVBNM.-"),
                                          New String() {" ", "{BACKSPACE}", "{ENTER}"}},
                                         New Dictionary(Of String, String) From {{" ", "Espaço"}, {"{BACKSPACE}", "←"}, {"{ENTER}", "Enter"}},
                                         Sub(s, e) RaiseEvent TeclaPressionada(CStr(CType(s, Control).Tag))))
    End Sub

End Class

''' <summary>
''' The payment screen's keypad: digits, comma, backspace, up, down and accept, each raised as
''' its own event (digits as the key D0 to D9); the Allow* properties show or hide keys.
''' </summary>
Public Class Teclado
    Inherits UserControl

    Public Event UpPressionado()
    Public Event DownPressionado()
    Public Event BackSpacePressionado()
    Public Event NumericPressionado(key As KeyEventArgs)
    Public Event AcceptPressionado()
    Public Event DecimalPressionado()

    Protected ReadOnly mGrade As TableLayoutPanel

    Public Sub New()
        mGrade = TecladoTeclas.Grade({New String() {"7", "8", "9", "{UP}"}, New String() {"4", "5", "6", "{DOWN}"},
                                      New String() {"1", "2", "3", "{BACKSPACE}"}, New String() {",", "0", Nothing, "{ENTER}"}},
                                     New Dictionary(Of String, String) From {{"{UP}", "↑"}, {"{DOWN}", "↓"}, {"{BACKSPACE}", "←"}, {"{ENTER}", "OK"}},
                                     AddressOf Tecla_Click)
        Controls.Add(mGrade)
    End Sub

    Private Sub Tecla_Click(sender As Object, e As EventArgs)
        Dim tecla = CStr(CType(sender, Control).Tag)
        Select Case tecla
            Case "{UP}" : RaiseEvent UpPressionado()
            Case "{DOWN}" : RaiseEvent DownPressionado()
            Case "{BACKSPACE}" : RaiseEvent BackSpacePressionado()
            Case "{ENTER}" : RaiseEvent AcceptPressionado()
            Case "," : RaiseEvent DecimalPressionado()
            Case Else : RaiseEvent NumericPressionado(New KeyEventArgs(Keys.D0 + CInt(tecla)))
        End Select
    End Sub

    ''' <summary>Text the hosting screen keeps with the keypad.</summary>
    Public Property Data As String = ""
    Public Property AllowMultiply As Boolean
    Public Property AllowDivide As Boolean

    Private mAllowDecimals As Boolean = True
    Public Property AllowDecimals As Boolean
        Get
            Return mAllowDecimals
        End Get
        Set(value As Boolean)
            mAllowDecimals = value
            TecladoTeclas.Botao(mGrade, ",").Visible = value
        End Set
    End Property

    Private mAllowUp As Boolean = True
    Public Property AllowUp As Boolean
        Get
            Return mAllowUp
        End Get
        Set(value As Boolean)
            mAllowUp = value
            TecladoTeclas.Botao(mGrade, "{UP}").Visible = value
        End Set
    End Property

    Private mAllowDown As Boolean = True
    Public Property AllowDown As Boolean
        Get
            Return mAllowDown
        End Get
        Set(value As Boolean)
            mAllowDown = value
            TecladoTeclas.Botao(mGrade, "{DOWN}").Visible = value
        End Set
    End Property

    Private mAllowAccept As Boolean = True
    Public Property AllowAccept As Boolean
        Get
            Return mAllowAccept
        End Get
        Set(value As Boolean)
            mAllowAccept = value
            TecladoTeclas.Botao(mGrade, "{ENTER}").Visible = value
        End Set
    End Property

End Class

''' <summary>The cash functions' keypad (the payment keypad).</summary>
Public Class Teclado_L2
    Inherits Teclado
End Class
