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
        Dim vendedor As Vendedor = VerificarSenha(usuario, senha)
        If vendedor Is Nothing Then Return False

        VendedorLogado = vendedor
        mMensagemAjuda = Nothing
        Dim empresa As Empresa = New ControleEmpresa(StringConexaoFactory.GetDefaultStringConnectionLocal).BuscarByField("nome", vendedor.Loja).FirstOrDefault
        If empresa IsNot Nothing Then EmpresaLogada = empresa
        Return True
    End Function

    ''' <summary>
    ''' The active user of that name and password in the users' table, or Nothing; the session is
    ''' left as it is (frmSenhaSupervisor checks a supervisor with it).
    ''' </summary>
    Public Shared Function VerificarSenha(usuario As String, senha As String) As Vendedor
        If String.IsNullOrEmpty(usuario) OrElse String.IsNullOrEmpty(senha) Then Return Nothing

        Dim stringConexao As String = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim login = New ControleVendedorViewLogin(stringConexao).BuscarAlternativo("Nome = @nome", New Dictionary(Of String, Object) From {{"@nome", usuario}}).FirstOrDefault(Function(v) v.Senha = senha)
        If login Is Nothing Then Return Nothing

        Dim vendedor As Vendedor = New ControleVendedor(stringConexao).BuscarById(login.ID)
        If vendedor Is Nothing OrElse vendedor.Desativado Then Return Nothing
        Return vendedor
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

    ''' <summary>The service fee (percent) of the logged-in company; 0 without one.</summary>
    Public Shared Function GetTaxaServico() As Double
        If EmpresaLogada Is Nothing Then Return 0
        Return EmpresaLogada.TaxaServico
    End Function

    ''' <summary>
    ''' The texts the search boxes offer as the user types (product codes and descriptions, the
    ''' clients' code, phone, CPF/CNPJ and name), loaded by the catalogue refresh.
    ''' </summary>
    Public NotInheritable Class BaseAutocompletes

        Public Enum Tipo
            Mercadoria
            Cliente
        End Enum

        Public Shared Property MercadoriaCodigoPesquisa As New List(Of String)
        Public Shared Property MercadoriaDescricao As New List(Of String)
        Public Shared Property ClientesID As New List(Of String)
        Public Shared Property ClientesTelefone As New List(Of String)
        Public Shared Property ClientesCPF_CNPJ As New List(Of String)
        Public Shared Property ClientesNome As New List(Of String)

        ''' <summary>Fills the lists of the kind from a table of the products (Codigo, Descricao) or of the clients (ID, Fone, CNPJ, NomeFantasia).</summary>
        Public Shared Sub Carregar(qual As Tipo, tabela As DataTable)
            If tabela Is Nothing Then Return
            Dim linhas = tabela.Rows.Cast(Of DataRow)()
            Dim coluna = Function(nome As String) linhas.Select(Function(l) CStr(Dep.Uteis.nz(l(nome), ""))).Where(Function(t) t <> "").Distinct().ToList()
            If qual = Tipo.Mercadoria Then
                MercadoriaCodigoPesquisa = coluna("Codigo")
                MercadoriaDescricao = coluna("Descricao")
            Else
                ClientesID = coluna("ID")
                ClientesTelefone = coluna("Fone")
                ClientesCPF_CNPJ = coluna("CNPJ")
                ClientesNome = coluna("NomeFantasia")
            End If
        End Sub

        Public Shared Sub Carregar(clientes As List(Of Cliente))
            If clientes Is Nothing Then Return
            ClientesID = clientes.Select(Function(c) CStr(c.ID)).ToList()
            ClientesTelefone = clientes.Select(Function(c) c.Fone).Where(Function(t) Not String.IsNullOrEmpty(t)).Distinct().ToList()
            ClientesCPF_CNPJ = clientes.Select(Function(c) c.CNPJ).Where(Function(t) Not String.IsNullOrEmpty(t)).Distinct().ToList()
            ClientesNome = clientes.Select(Function(c) c.NomeFantasia).Where(Function(t) Not String.IsNullOrEmpty(t)).Distinct().ToList()
        End Sub

    End Class

End Class
End Namespace
