Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace Util
''' <summary>
''' The logged-in session: the user (seller) who logged in through frmLogin and the company of
''' that user's store.
''' </summary>
Public Class Sessao

    Public Shared Property VendedorLogado As Vendedor
    Public Shared Property EmpresaLogada As Empresa
    Public Shared Property MsgCupomFiscal As String
    Public Shared Property ValorOPNF As Decimal

    Private Shared mMensagemAjuda As MensagensAjuda.Tasks

    ''' <summary>
    ''' Checks the name and password against the users' table (ControleVendedorViewLogin) of the
    ''' program's database (the data layer's local connection, where the users are kept); on a
    ''' match the user and the company of the user's store become the session's.
    ''' </summary>
    Public Shared Function Autenticar(usuario As String, senha As String) As Boolean
        If String.IsNullOrEmpty(usuario) OrElse String.IsNullOrEmpty(senha) Then Return False

        Dim stringConexao As String = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim login = New ControleVendedorViewLogin(stringConexao).BuscarAlternativo("Nome = @nome", New Dictionary(Of String, Object) From {{"@nome", usuario}}).FirstOrDefault(Function(v) v.Senha = senha)
        If login Is Nothing Then Return False

        Dim vendedor As Vendedor = New ControleVendedor(stringConexao).BuscarById(login.ID)
        If vendedor Is Nothing OrElse vendedor.Desativado Then Return False

        VendedorLogado = vendedor
        mMensagemAjuda = Nothing
        Dim empresa As Empresa = New ControleEmpresa(stringConexao).BuscarByField("nome", vendedor.Loja).FirstOrDefault
        If empresa IsNot Nothing Then EmpresaLogada = empresa
        Return True
    End Function

    ''' <summary>
    ''' The help messages of this program for the logged-in user and company, read from the
    ''' help-message service (MireriaConfig.MensagemAjuda_UrlWebService).
    ''' </summary>
    Public Shared Function MensagemAjudaHelper() As MensagensAjuda.Tasks
        If mMensagemAjuda Is Nothing Then
            MensagensAjuda.Tasks.UrlWsAjuda = MireriaConfig.MensagemAjuda_UrlWebService
            mMensagemAjuda = New MensagensAjuda.Tasks(CInt(Val(My.Settings.Codigo_App)), VendedorLogado?.Nome, EmpresaLogada?.CNPJ, EmpresaLogada?.Nome)
        End If
        Return mMensagemAjuda
    End Function

End Class
End Namespace
