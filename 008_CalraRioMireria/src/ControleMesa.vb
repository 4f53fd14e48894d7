''' <summary>
''' A user control tile that shows one table's number, grouping, total and a status image in
''' pnlStatus. Each setter stores its field and repaints the image or label at once, so the image
''' shown comes from whichever setter ran last. The Bloqueado, TempoExcedido and Transferindo flags
''' stop some setters from painting over the others. While Alertar is set, tmrAlerta makes the image
''' blink. A click on the control, pnlStatus, lbValor or lbID raises OnMesaSelecionada and stops the
''' blinking.
''' </summary>
Public Class ControleMesa

    Private mUsaComanda As Boolean
    Public Property NumeroAgrupamento() As Short
        Get
            Return mNumeroAgrupamento
        End Get
        Set(ByVal value As Short)
            mNumeroAgrupamento = value
            ' Zero means no grouping, so the label is left empty; any other value reaches Text
            ' through IIf's Object result.
            lbNumeroAgrupamento.Text = IIf(value = 0, String.Empty, value)
        End Set
    End Property
    ''' <summary>
    ''' Criado para armazenar o numero da mesa...
    ''' </summary>
    Private mNumero As Integer

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
            lbID.Text = IIf(mID = 0, String.Empty, mID)
        End Set
    End Property
    Public Property Numero() As Integer
        Get
            Return mNumero
        End Get
        Set(ByVal value As Integer)
            ' Only stored; unlike ID, no label shows it.
            mNumero = value
        End Set
    End Property

    Private mID As Integer, mComanda As String

    Private mValor As Decimal
    Public Property EmAtendimento() As Boolean
        Get
            Return mEmAtendimento
        End Get
        Set(ByVal value As Boolean)
            mEmAtendimento = value
            ' Se a mesa foi reservado, então ela é preferencialmente demonstrada...
            If Not mTempoExcedido And Not mBloqueado Then
                If mEmAtendimento Then
                    pnlStatus.BackgroundImage = My.Resources.Mesa
                Else
                    pnlStatus.BackgroundImage = My.Resources.MesaFechada
                End If
            End If
        End Set
    End Property
    ''' <summary>The table shown by the tile was chosen: id is its number (the tile's ID, not its place Numero).</summary>
    Public Event OnMesaSelecionada(ByVal id As Integer, ByVal setarFoco As Boolean)
    ''' <summary>The table's total, shown under its number.</summary>
    Public Property Valor() As Decimal
        Get
            Return mValor
        End Get
        Set(ByVal value As Decimal)
            mValor = value
            ' "N2" gives two decimals in the current culture, so 12.5 shows as "12.50"; a zero
            ' total leaves the label blank.
            lbValor.Text = IIf(mValor = 0, String.Empty, mValor.ToString("N2"))
        End Set
    End Property
    Private mTransferindo As Boolean
    Public Property Transferindo() As Boolean
        Get
            Return mTransferindo
        End Get
        Set(ByVal value As Boolean)
            mTransferindo = value
            ' The transfer image overrides every other state, including blocked.
            If mTransferindo Then
                pnlStatus.BackgroundImage = My.Resources.MesaSelecionada
                Return
            End If
            ' On leaving transfer, open/closed is chosen by the total, not by mEmAtendimento: a
            ' nonzero Valor shows Mesa and zero shows MesaFechada. When time is exceeded the image
            ' is left unchanged, so callers must repaint it themselves.
            If Not mTempoExcedido Then
                If mValor <> 0 Then
                    pnlStatus.BackgroundImage = My.Resources.Mesa
                Else
                    pnlStatus.BackgroundImage = My.Resources.MesaFechada
                End If
            End If
        End Set
    End Property
    Private mAlertar As Boolean
    Private mNumeroAgrupamento As Short
    Private mAlertado As Boolean
    Private mTempoExcedido As Boolean
    Private mBloqueado As Boolean

    Public Property Bloqueado() As Boolean
        Get
            Return mBloqueado
        End Get
        Set(ByVal value As Boolean)
            mBloqueado = value
            If mBloqueado Then
                ' The blocked image is painted whatever the other flags hold.
                pnlStatus.BackgroundImage = My.Resources.MesaConferida
            Else
                ' Se não estiver mais bloqueado, reaplica o atendimento e o tempo excedido para
                ' setar as cores corretas...
                EmAtendimento = mEmAtendimento
                ' This is reapplied only when true, because TempoExcedido = False would paint Mesa
                ' over the closed image that EmAtendimento just set.
                If mTempoExcedido Then TempoExcedido = mTempoExcedido
            End If
        End Set
    End Property
    ''' <summary>
    ''' Indica que a mesa está alertando... Quando o timer observar esse valor, o fundo alterna entre as imagens "My.Resources.MesaAlerta" e "My.Resources.Mesa"
    ''' </summary>
    ''' <value><c>true</c> if alertar; otherwise, <c>false</c>.</value>
    Public Property Alertar() As Boolean
        Get
            Return mAlertar
        End Get
        Set(ByVal value As Boolean)
            mAlertar = value
            If mAlertar Then
                ' Clearing the time flag lets EmAtendimento and Transferindo repaint again; the
                ' image itself changes only on timer ticks.
                mTempoExcedido = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indica que a mesa estourou a cota de tempo para a coleta...
    ''' </summary>
    ''' <value><c>true</c> if [tempo excedido]; otherwise, <c>false</c>.</value>
    Public Property TempoExcedido() As Boolean
        Get
            Return mTempoExcedido
        End Get
        Set(ByVal value As Boolean)
            mTempoExcedido = value
            ' While blocked, the flag is stored but the blocked image stays.
            If Not mBloqueado Then
                If mTempoExcedido Then
                    pnlStatus.BackgroundImage = My.Resources.MesaTempo
                Else
                    pnlStatus.BackgroundImage = My.Resources.Mesa
                End If
            End If
        End Set
    End Property

    Private mExibirAlerta As Boolean = False
    Private mEmAtendimento As Boolean

    Private mNotificacao As Boolean
    Public Property PossuiNotificacao() As Boolean
        Get
            Return mNotificacao
        End Get
        Set(ByVal value As Boolean)
            mNotificacao = value
            ' This paints only when turned on; setting it to False leaves the image until another
            ' setter repaints it.
            If mNotificacao Then
                pnlStatus.BackgroundImage = My.Resources.MesaNotificacao
            End If
        End Set
    End Property

    Private Sub ControleMesa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click, pnlStatus.Click, lbValor.Click, lbID.Click
        ' Clearing mAlertar stops the blinking, but whatever image the last tick painted, alert or
        ' Mesa, stays on screen.
        RaiseEvent OnMesaSelecionada(mID, True)
        mAlertar = False
    End Sub

    Private Sub tmrAlerta_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAlerta.Tick
        If mAlertar Then
            ' mExibirAlerta flips each tick. Starting from False, the first tick shows Mesa and
            ' the next shows MesaAlerta, and so on.
            If mExibirAlerta Then
                pnlStatus.BackgroundImage = My.Resources.MesaAlerta
                mExibirAlerta = False
            Else
                pnlStatus.BackgroundImage = My.Resources.Mesa
                mExibirAlerta = True
            End If
        End If
    End Sub

    Private Sub lbID_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbID.MouseDown
        ' Gives the ID label a pressed look while the mouse button is held; MouseUp restores the
        ' flat border.
        BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    End Sub
    Private Sub lbID_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbID.MouseUp
        BorderStyle = System.Windows.Forms.BorderStyle.None
    End Sub

End Class
