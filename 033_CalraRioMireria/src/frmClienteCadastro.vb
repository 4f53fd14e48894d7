Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.wsCorreiosBuscaCEP

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmClienteCadastro
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Base disposal sits in Finally so the form's own resources are still released if
        ' disposing a component throws.
        Try
            ' components stays Nothing when the designer created no container-owned components.
            ' When disposing is False (finalizer path), other managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnPesquisaFone As System.Windows.Forms.Button
    Friend WithEvents btnPesquisaCEP As System.Windows.Forms.Button
    Friend WithEvents btnPesquisar As System.Windows.Forms.Button
    Friend WithEvents btnNovo As System.Windows.Forms.Button
    Friend WithEvents cbVendedor As System.Windows.Forms.ComboBox
    Friend WithEvents lblVendedor As System.Windows.Forms.Label
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents txtInscricaoEstadual As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblInscricaoEstadual As System.Windows.Forms.Label
    Friend WithEvents lblTipoCliente As System.Windows.Forms.Label
    Friend WithEvents cbIndIEDest As System.Windows.Forms.ComboBox
    Friend WithEvents lbIndIEDest As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level declares a Private field, so these carry the same access as the Private
    ''' fields further down.
    ''' </summary>
    Dim mDriver As Driver(Of Object)
    Dim mCliente As Cliente
    Dim mCidades As List(Of NFeCidade)
    Dim mListaTelefones As List(Of ClienteFone)
    Dim mListaTelefonesExcluidos As List(Of ClienteFone)
    Dim mLinhaEditada As DataGridViewRow
    Dim mCancelarFechamento As Boolean
    Dim mStrTelefone As String
    Dim mStrNomeCliente As String
    Private mWsCorreios As wsCorreiosSoapClient
    Private mHabilitarPesquisas As Boolean
    Private mCEPPesquisado As Boolean
    Private mRetornarClienteCadastrado As Boolean
    Private mCadastroRapido As Boolean
    Private mRetornarAposCadastrarCliente As Boolean

    Private digitou As Boolean
    Private Const BRIVEVO_SEM_CONEXAO As String = "Não foi possível se conectar ao servidor"
    Private Const CEP_VAZIO As String = "     -"
    Private mCbTipoClienteTopPosition As Integer
    Private mDDDPreCadastro As String
    Private mFonePreCadastro As String
    Private mCPF As String
    Private mNome As String
    Private mTipoCadastro As TipoCadastro

    ''' <summary>
    ''' The register opened on a client (Nothing for a new one); cadastroRapido is the short form the
    ''' sale's client picker (frmCliente) asks for.
    ''' </summary>
    Public Sub New(cliente As Cliente, cadastroRapido As Boolean)
        InitializeComponent()
        mCliente = cliente
        mCadastroRapido = cadastroRapido
    End Sub

    ''' <summary>When set, the register closes with OK on the client it saved, for the caller to pick.</summary>
    Public Property RetornarClienteCadastrado As Boolean
        Get
            Return mRetornarClienteCadastrado
        End Get
        Set(value As Boolean)
            mRetornarClienteCadastrado = value
        End Set
    End Property

    ''' <summary>The client the register shows or saved.</summary>
    Public ReadOnly Property GetClienteSelecionado As Cliente
        Get
            Return mCliente
        End Get
    End Property

End Class
