' Builds the touch launch form: the public constructor chains to the private one, which runs
' designer setup and defaults the screen type to direct sale, then stores the given type, ids,
' head count, operator and customer. Two lazy getters each create and cache one merchandise-store
' controller on the configured server type, one using the local connection and one the remote.
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao

Partial Public Class frmBarTouchLancamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Group and merchandise paging both start at page 1.
    ''' </summary>
    Dim PaginacaoGrupo As Integer = 1
    Dim PaginacaoMercadoria As Integer = 1
    Dim mECF As Fiscal.ECF = Fiscal.ECF.GetInstancia

    Sub New(tipo As TipoTelaLancamento, Optional ID As Integer = 0, Optional IDAuxiliar As Integer = 0, Optional NumeroPessoas As Integer = 0, Optional Operador As Integer = 0, Optional mCliente As Cliente = Nothing)
        ' Runs designer setup first, so the assignments below replace the VENDA_DIRETA default.
        Me.New()

        Me.mTipoTela = tipo
        Me.mIDLancamento = ID
        Me.mIDAuxilixarLancamento = IDAuxiliar
        Me.mNumeroPessoas = NumeroPessoas
        Me.mAtendenteID = Operador
        Me.mCliente = mCliente
    End Sub

    Private Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.mTipoTela = TipoTelaLancamento.VENDA_DIRETA
    End Sub

    Private Function GetControleMercadoriaLoja() As ControleMercadoriaLoja

        ' Built only on the first call; later calls return the same controller, so Servidor and
        ' Local are set once.
        If mControleMercadoriaLoja Is Nothing Then
            mControleMercadoriaLoja = New ControleMercadoriaLoja(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.LOCAL))
            mControleMercadoriaLoja.Servidor = MireriaConfig.ServidorTipo
            mControleMercadoriaLoja.Local = Enuns.TipoLocal.LOCAL
        End If
        Return mControleMercadoriaLoja

    End Function

    Private Function GetControleMercadoriaLojaRemoto() As ControleMercadoriaLoja

        If mControleMercadoriaLojaRemoto Is Nothing Then
            mControleMercadoriaLojaRemoto = New ControleMercadoriaLoja(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.REMOTO))
            mControleMercadoriaLojaRemoto.Servidor = MireriaConfig.ServidorTipo
            mControleMercadoriaLojaRemoto.Local = Enuns.TipoLocal.REMOTO
        End If
        Return mControleMercadoriaLojaRemoto

    End Function

End Class
