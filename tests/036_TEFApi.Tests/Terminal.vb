Imports System.IO
Imports System.Reflection

''' <summary>
''' The operator's and the customer's hands in the tests: a timer on the test's thread answers the
''' TEF windows while a call shows them modally.
''' </summary>
Friend Module Terminal

    Private Function Campo(Of T)(objeto As Object, nome As String) As T
        Return CType(objeto.GetType().GetField(nome, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(objeto), T)
    End Function

    Private Sub Chamar(objeto As Object, metodo As String, ParamArray argumentos As Object())
        objeto.GetType().GetMethod(metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(objeto, argumentos)
    End Sub

    ''' <summary>
    ''' Opens the display before a test class runs the stand-ins: opened only after them, Mono's first
    ''' connection to Xvfb failed now and then in the window tests that followed.
    ''' </summary>
    Public Sub AbrirTela()
        Call New Control().CreateControl()
    End Sub

    Public Function Controle(Of T As Control)(janela As Form, nome As String) As T
        Return CType(janela.Controls.Find(nome, True).Single(), T)
    End Function

    ''' <summary>Runs acao while responder is called with every open window of the TEF API, ten times a second.</summary>
    Public Function ComJanelas(Of T)(acao As Func(Of T), responder As Action(Of Form)) As T
        Using relogio As New Timer With {.Interval = 100}
            AddHandler relogio.Tick, Sub()
                                         For Each janela In Application.OpenForms.Cast(Of Form)().ToList()
                                             If janela.GetType().Assembly Is GetType(TEFApi.ITEF).Assembly Then responder(janela)
                                         Next
                                     End Sub
            TelaNestaThread()
            relogio.Start()
            Return acao()
        End Using
    End Function

    ''' <summary>
    ''' The program has one UI thread; the tests run on pool threads. Mono's WindowsFormsSynchronizationContext
    ''' posts through one control made on the first thread that made a control, so that control is made again
    ''' here and the windows' background workers report back to the thread that shows them.
    ''' </summary>
    Private Sub TelaNestaThread()
        Dim controle As New Control()
        controle.CreateControl()
        GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", BindingFlags.Static Or BindingFlags.NonPublic)?.SetValue(Nothing, controle)
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
    End Sub

    ''' <summary>Picks the terminal in the PG Wi-Fi terminal picker and confirms it.</summary>
    Public Function EscolherTerminal(indice As Integer) As Action(Of Form)
        Return Sub(janela)
                   If TypeOf janela Is TEFApi.frmSelecionarDispositivo AndAlso janela.Visible Then
                       Dim grade = Controle(Of DataGridView)(janela, "dgListaDispositivos")
                       If grade.Rows.Count <= indice Then Return
                       grade.ClearSelection()
                       grade.Rows(indice).Selected = True
                       Controle(Of Button)(janela, "btnConfirmar").PerformClick()
                   End If
               End Sub
    End Function

    ''' <summary>
    ''' Types each entry, in order, into the interactive window (SiTef or Scope) when it waits for one,
    ''' and presses Enter. fim is called with the window once no entries are left.
    ''' </summary>
    Public Function Digitar(entradas As IEnumerable(Of String), Optional fim As Action(Of Form) = Nothing) As Action(Of Form)
        Dim fila As New Queue(Of String)(entradas)
        Return Sub(janela)
                   If Not (TypeOf janela Is TEFApi.frmInterativo OrElse TypeOf janela Is TEFApi.frmInterativoScope) Then Return
                   Dim caixa = Controle(Of TextBox)(janela, "txtCapturaEntrada")
                   If fila.Count > 0 Then
                       If caixa.Visible AndAlso Not Campo(Of Boolean)(janela, "mEntradaLida") Then
                           caixa.Text = fila.Dequeue()
                           Chamar(janela, "txtCapturaEntrada_KeyDown", caixa, New KeyEventArgs(Keys.Enter))
                       End If
                   ElseIf fim IsNot Nothing Then
                       fim(janela)
                   End If
               End Sub
    End Function

    ''' <summary>F4 on the interactive window (leaves it once the session has ended).</summary>
    Public Sub Sair(janela As Form)
        Chamar(janela, If(TypeOf janela Is TEFApi.frmInterativo, "frmInterativo_KeyUp", "frmInterativoScope_KeyUp"), janela, New KeyEventArgs(Keys.F4))
    End Sub

    Public Function PastaTemporaria() As String
        Dim pasta = Path.Combine(Path.GetTempPath(), "tef036-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(pasta)
        Return pasta
    End Function

End Module
