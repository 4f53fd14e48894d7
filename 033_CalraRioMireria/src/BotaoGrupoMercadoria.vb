Imports Mireria.DataManager.Modelo

''' <summary>
''' A key of the touch screen: a product group (Grupo) or a product (Mercadoria, with its store
''' data in Loja), shown by name in the colour Cor. Numero is its place on the page; Ativar
''' lights it and lets it be pressed (Click).
''' </summary>
Public Class BotaoGrupoMercadoria
    Inherits UserControl

    Private ReadOnly mTexto As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .BorderStyle = BorderStyle.FixedSingle}
    Private mGrupo As String
    Private mMercadoria As Mercadoria
    Private mAtivar As Boolean
    Private mCor As Color

    Public Sub New()
        Controls.Add(mTexto)
        AddHandler mTexto.Click, Sub(s, e) OnClick(e)
        Ativar = False
    End Sub

    Public Property Numero As Integer
    Public Property Loja As MercadoriaLoja

    Public Property Grupo As String
        Get
            Return mGrupo
        End Get
        Set(value As String)
            mGrupo = value
            AtualizarTexto()
        End Set
    End Property

    Public Property Mercadoria As Mercadoria
        Get
            Return mMercadoria
        End Get
        Set(value As Mercadoria)
            mMercadoria = value
            AtualizarTexto()
        End Set
    End Property

    Public Property Cor As Color
        Get
            Return mCor
        End Get
        Set(value As Color)
            mCor = value
            mTexto.BackColor = If(mAtivar AndAlso Not value.IsEmpty, value, SystemColors.Control)
        End Set
    End Property

    Public Property Ativar As Boolean
        Get
            Return mAtivar
        End Get
        Set(value As Boolean)
            mAtivar = value
            Enabled = value
            Cor = mCor
        End Set
    End Property

    Private Sub AtualizarTexto()
        mTexto.Text = If(mMercadoria IsNot Nothing, mMercadoria.Descricao, mGrupo)
    End Sub
End Class
