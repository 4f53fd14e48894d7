' A user control that works as a button with a title label and a detail label. The constructors
' can substitute caller-supplied labels and set the border and background colours. The setter
' methods change the texts and colours afterwards, and SetEventoClick attaches one click handler
' to both labels and both containers.
Namespace Util.Controles
Public Class UC_BotaoTextoComDetalhes


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub


    ''' <summary>
    ''' A Nothing argument keeps the label that InitializeComponent created. A supplied label only
    ''' replaces the field reference.
    ''' </summary>
    Public Sub New(lblOpcao As Label, lblOpcaoDetalhe As Label)

        Me.New()

        ' Add any initialization after the InitializeComponent() call.
        If Not IsNothing(lblOpcao) Then
            Me.lblDescricaoPrincipal = lblOpcao
        End If
        If Not IsNothing(lblOpcaoDetalhe) Then
            Me.lblDescricaoDetalhe = lblOpcaoDetalhe
        End If

    End Sub


    Public Sub New(lblOpcao As Label, lblOpcaoDetalhe As Label, CorDaBorda As Color, CorDdeFundo As Color)

        Me.New(lblOpcao, lblOpcaoDetalhe)
        ' Add any initialization after the InitializeComponent() call.        
        Me.pnlMain.BackColor = CorDaBorda
        Me.tblLayoutComponents.BackColor = CorDdeFundo

    End Sub


    Public Sub SetCorDaBorda(CorDaBorda As Color)
        Me.pnlMain.BackColor = CorDaBorda
    End Sub


    Public Sub SetCorDeFundo(CorDdeFundo As Color)
        Me.tblLayoutComponents.BackColor = CorDdeFundo
    End Sub


    Public Sub SetTitulo(titulo As String)
        Me.lblDescricaoPrincipal.Text = titulo
    End Sub


    Public Sub SetDetalhe(detalhe As String)
        Me.lblDescricaoDetalhe.Text = detalhe
    End Sub

    ''' <summary>
    ''' The handler is attached to all four parts, so a click anywhere on the control raises it.
    ''' Calling this twice attaches the handler twice, and it then runs twice per click.
    ''' </summary>
    Friend Sub SetEventoClick(eventoClick As EventHandler)
        AddHandler Me.lblDescricaoPrincipal.Click, eventoClick
        AddHandler Me.lblDescricaoDetalhe.Click, eventoClick
        AddHandler Me.pnlMain.Click, eventoClick
        AddHandler Me.tblLayoutComponents.Click, eventoClick
    End Sub


End Class
End Namespace
