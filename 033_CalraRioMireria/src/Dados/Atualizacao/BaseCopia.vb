' Refreshes a local cache database from a remote server, one table group per public method, as an
' implementation of IAtualizacao. Most methods delete the local rows and then copy the server rows
' across, record a success or failure line in LogAtualizacao, send any exception to
' LogException.Main and report the outcome as a Boolean instead of throwing. Which tables are
' copied, and with what filter, depends on schema version numbers (MireriaConfig.VersaoBanco,
' SQLCreator.VersaoMemoriaFiscal) and module flags. Many methods copy MireriaConfig.VersaoBanco
' into the shared SQLCreator.VersaoBanco before copying. AtualizarOutrosCadastros assigns
' EmpresaLogada, which the filters in AtualizarEstoque and the card copy read, and keeps in-memory
' backups that it reinserts when a server copy fails. The bar and mobility tables are written
' through a MySQL connection.
Option Compare Text

Imports CalraRio.Mireria.Dados
Imports CalraRio.Mireria.Dados.Controle
Imports CalraRio.Mireria.Dados.Util
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util.Sessao
Imports CalraRio.Mireria.Dados.Atualizacao

Namespace Dados.Atualizacao

    Public Class BaseCopia : Implements IAtualizacao

#Region "Propriedades"

        ''' <summary>
        ''' Shared by every instance and reassigned on each RemoverMesaMercadorias call, so it
        ''' always holds the controller from the latest call.
        ''' </summary>
        Private Shared controleMesaMercadoria As ControleMesaMercadoria
        ''' <summary>
        ''' Entries accumulate over every call made on this instance; nothing in this class clears
        ''' the list, so callers read the whole history of a refresh run.
        ''' </summary>
        Public Property LogAtualizacao As List(Of String) = New List(Of String) Implements IAtualizacao.LogAtualizacao
        ''' <summary>
        ''' Filled only by AtualizarPromocoes when a non-default date is passed, with the local
        ''' promotions as they were before the local table is rewritten.
        ''' </summary>
        Public Property ListaPromocoesAnteriores As List(Of MercadoriaPromocao) = New List(Of MercadoriaPromocao) Implements IAtualizacao.ListaPromocoesAnteriores

        ''' <summary>
        ''' Built once per instance on the default MySQL connection and used both to empty the
        ''' table-side merchandise table and to copy into it.
        ''' </summary>
        Private Property GetControleMesaMercadoria As ControleMesaMercadoria = New ControleMesaMercadoria(StringConexaoFactory.GetDefaultStringConnectionMySql())


#End Region

#Region "Métodos públicos"

        Public Function AtualizarEstoque() As Boolean Implements IAtualizacao.AtualizarEstoque
            Try

                ' Must run before GetControleMercadoria is called below, because that function
                ' picks its controller type from ConverterPromocao.
                ConverterPromocao = VerificarConversaoPromocao()

                ' Both local merchandise tables are emptied first (empty criterion), so after a
                ' successful run the local rows are exactly those copied below.
                ControleFactory(Of Mercadoria).GetLocal.Deletar(String.Empty)
                ControleFactory(Of MercadoriaLoja).GetLocal.Deletar(String.Empty)
                ' Local controller kept so that, after the copy, the autocomplete list is read
                ' back from the freshly written local table.
                Dim controle As ControleMercadoria = ControleFactory(Of Mercadoria).GetLocal()
                ' Set here because the version test below and the copy both read
                ' SQLCreator.VersaoBanco instead of the configuration value.
                SQLCreator.VersaoBanco = MireriaConfig.VersaoBanco
                Dim filtro As String = String.Empty

                ' Both sides are evaluated (And, not AndAlso). With VersaoBanco 48 and
                ' VersaoMemoriaFiscal 2 the copy is limited to rows whose FiltroMemoriaFiscalLoja
                ' equals the logged company name; a name such as Loja D'Oeste becomes 'Loja
                ' D''Oeste' in the filter. EmpresaLogada must already be assigned for this branch.
                If SQLCreator.VersaoBanco >= 48 And SQLCreator.VersaoMemoriaFiscal >= 2 Then
                    filtro = String.Format(" {0} = '{1}' ", NameOf(Mercadoria.FiltroMemoriaFiscalLoja), EscaparValorSql(EmpresaLogada.Nome))
                    GetControleMercadoria.CopiarToLocal(String.Format(" {0} ", filtro))
                Else
                    GetControleMercadoria.CopiarToLocal()
                End If

                ' Reads the whole local merchandise table (no query passed) into the merchandise
                ' autocomplete source.
                BaseAutocompletes.Carregar(BaseAutocompletes.Tipo.Mercadoria, controle.BuscarByQuery(Nothing))

                ' Builds a criterion on the bracketed [loja] column, limiting the per-store
                ' merchandise rows to the logged seller's store.
                Dim filtroMercadoriaLoja As String = String.Format("{0}='{1}'", "[loja]", EscaparValorSql(VendedorLogado.Loja))
                ControleFactory(Of MercadoriaLoja).GetServer.CopiarToLocal(filtroMercadoriaLoja)

                ' Table-side merchandise is refreshed only when both the bar module and the
                ' mobility service are enabled.
                If MireriaConfig.Modulos_HabilitarBar AndAlso MireriaConfig.Mobilidade_AtivarServico Then
                    GetControleMesaMercadoria.Deletar(String.Empty)
                    CopiarMesaMercadoria()
                End If

                LogAtualizacao.Add("Estoque atualizado")

                ' Stamped only after every step above has succeeded; GetFiltroDataAlteracao tests
                ' this value.
                MireriaConfig.Mireria_MercadoriaDataHoraUltimaAtualizacao = DateTime.Now

                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Estoque não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Returns False only when VersaoBanco is at least 68 and VersaoMemoriaFiscal is at least
        ''' 2; any other pair, or an exception while reading them, yields True. For example 70 and 1
        ''' gives True, 68 and 2 gives False. It reads MireriaConfig.VersaoBanco directly, since it
        ''' runs before SQLCreator.VersaoBanco is assigned.
        ''' </summary>
        Private Function VerificarConversaoPromocao() As Boolean
            Try
                If MireriaConfig.VersaoBanco >= 68 And SQLCreator.VersaoMemoriaFiscal >= 2 Then
                    Return False
                End If
            Catch ex As Exception
                Return True
            End Try

            Return True
        End Function
        ''' <summary>
        ''' Written by AtualizarEstoque on every call and exposed through the interface so callers
        ''' can see which merchandise copy was used.
        ''' </summary>
        Public Property ConverterPromocao As Boolean Implements IAtualizacao.ConverterPromocao
        ''' <summary>
        ''' Declared without a return type, so it returns Object and the CopiarToLocal calls on its
        ''' result are resolved at run time. A True ConverterPromocao gives a plain
        ''' ControleMercadoria; False gives ControleMercadoriaConversaoPromocao; both use the remote
        ''' connection.
        ''' </summary>
        Private Function GetControleMercadoria()

            If ConverterPromocao Then
                Return New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto))
            End If

            Return New ControleMercadoriaConversaoPromocao(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto))

        End Function

        ''' <summary>
        ''' Returns an empty string while the stored last-update time is still the default DateTime.
        ''' Otherwise it compares DtUltimaAlteracao with the given date, dropping the time part: the
        ''' legacy Access cache gets a #MM/dd/yyyy# literal, other engines a quoted 'yyyy/MM/dd'
        ''' string, and adicional prefixes AND so the text can be appended to an existing condition.
        ''' </summary>
        Private Function GetFiltroDataAlteracao(dataAtualizacao As DateTime, adicional As Boolean) As String
            If (MireriaConfig.Mireria_MercadoriaDataHoraUltimaAtualizacao = Nothing) Then
                Return String.Empty
            End If

            ' IIf returns Object and evaluates both branches; that is harmless here because every
            ' branch is a constant.
            Dim prefixo As String = IIf(MireriaConfig.Cache_ACCESSLegado, "#", "'")
            Dim formato As String = IIf(MireriaConfig.Cache_ACCESSLegado, "MM/dd/yyyy", "yyyy/MM/dd")
            Dim andStr As String = IIf(adicional, "AND", "")

            Return String.Format("{0} DtUltimaAlteracao > {1}{2}{3}", andStr, prefixo, dataAtualizacao.ToString(formato), prefixo)
        End Function

        ''' <summary>
        ''' Copies the composition table for every schema version and copies the combo tables only
        ''' from version 68 on. The local controller is discarded and rebuilt on the remote
        ''' connection between the delete and the copy.
        ''' </summary>
        Public Function AtualizarEstoqueComposicao() As Boolean Implements IAtualizacao.AtualizarEstoqueComposicao
            Try


                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                Dim controle As New ControleMercadoriaComposicao(stringConexao)
                controle.Deletar(String.Empty)
                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto)
                SQLCreator.VersaoBanco = MireriaConfig.VersaoBanco
                controle = New ControleMercadoriaComposicao(stringConexao)
                controle.CopiarToLocal()
                LogAtualizacao.Add("Composição atualizada")

                ' Versions below 68 report success here, after the composition copy, and leave the
                ' local combo tables untouched.
                If SQLCreator.VersaoBanco < 68 Then
                    Return True
                End If
                ' Combo headers are refreshed before combo items, and each table is emptied
                ' locally before its server copy.
                ControleFactory(Of MercadoriaCombo).GetLocal().Deletar(String.Empty)
                ControleFactory(Of MercadoriaCombo).GetServer().CopiarToLocal()
                LogAtualizacao.Add("Mercadoria combo")

                ControleFactory(Of MercadoriaComboItem).GetLocal().Deletar(String.Empty)
                ControleFactory(Of MercadoriaComboItem).GetServer().CopiarToLocal()
                LogAtualizacao.Add("Mercadoria combo item")

                Return True
            Catch ex As Exception
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try

            Return False

        End Function

        ''' <summary>
        ''' Does no work and always reports success.
        ''' </summary>
        Public Function AtualizarEstoqueLojas() As Boolean Implements IAtualizacao.AtualizarEstoqueLojas
            Return True
        End Function

        ''' <summary>
        ''' Schemas older than 14 report success without touching the local group tables or writing
        ''' a log line.
        ''' </summary>
        Public Function AtualizarGrupos() As Boolean Implements IAtualizacao.AtualizarGrupos
            If MireriaConfig.VersaoBanco < 14 Then
                Return True
            End If
            Try

                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                Dim controle As New ControleGrupo(stringConexao)
                controle.Deletar(String.Empty)

                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto)
                SQLCreator.VersaoBanco = MireriaConfig.VersaoBanco
                controle = New ControleGrupo(stringConexao)
                controle.CopiarToLocal()
                LogAtualizacao.Add("Grupos Atualizado")

                ' The additional groups handle their own exceptions, so a False here means the
                ' main groups were already copied but the additional ones were not.
                If Not Me.AtualizarGruposAdicionais() Then
                    Return False
                End If

                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Grupos não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try

            Return False

        End Function

        ''' <summary>
        ''' Additional groups exist only from version 68; for older schemas this reports success
        ''' without copying.
        ''' </summary>
        Private Function AtualizarGruposAdicionais() As Boolean
            If (MireriaConfig.VersaoBanco < 68) Then
                Return True
            End If
            Try
                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                Dim controle As New ControleGrupoAdicional(stringConexao)
                controle.Deletar(String.Empty)
                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto)
                SQLCreator.VersaoBanco = MireriaConfig.VersaoBanco
                controle = New ControleGrupoAdicional(stringConexao)
                controle.CopiarToLocal()
                LogAtualizacao.Add("Grupos Adicionais Atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Grupos Adicionais não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Uses the generic factory controllers instead of building connection strings by hand,
        ''' with the same delete-then-copy order.
        ''' </summary>
        Public Function AtualizarBairros() As Boolean Implements IAtualizacao.AtualizarBairros
            Try
                ControleFactory(Of Bairro).GetLocal().Deletar(String.Empty)
                ControleFactory(Of Bairro).GetServer().CopiarToLocal()
                LogAtualizacao.Add("Bairros Atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Bairros não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Same delete-then-copy order as the other single-table refreshes, using an explicitly
        ''' built controller for each side.
        ''' </summary>
        Public Function AtualizarCliente() As Boolean Implements IAtualizacao.AtualizarCliente
            Try

                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                Dim controle As ControleCliente = New ControleCliente(stringConexao)
                controle.Deletar(String.Empty)

                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto)
                SQLCreator.VersaoBanco = MireriaConfig.VersaoBanco
                controle = New ControleCliente(stringConexao)
                controle.CopiarToLocal()

                ' By this point controle has been rebuilt on the remote connection, so the client
                ' autocomplete is loaded from the server table rather than the local copy.
                BaseAutocompletes.Carregar(BaseAutocompletes.Tipo.Cliente, controle.BuscarByWhereDataTable(String.Empty))
                LogAtualizacao.Add("Cliente atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Cliente não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Replaces the local client credit balances with the server rows, with no filter.
        ''' </summary>
        Public Function AtualizarClienteCreditoSaldo() As Boolean Implements IAtualizacao.AtualizarClienteCreditoSaldo
            Try
                ControleFactory(Of ClienteCreditoSaldo).GetLocal().Deletar(String.Empty)
                ControleFactory(Of ClienteCreditoSaldo).GetServer().CopiarToLocal()
                LogAtualizacao.Add("Cliente Credito Saldo Atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Cliente Credito Saldo não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Replaces the local auxiliary client phone numbers with the full server table.
        ''' </summary>
        Public Function AtualizarClienteFones() As Boolean Implements IAtualizacao.AtualizarClienteFones
            Try

                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                Dim controle As ControleClienteFone = New ControleClienteFone(stringConexao)
                controle.Deletar(String.Empty)

                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto)
                SQLCreator.VersaoBanco = MireriaConfig.VersaoBanco
                controle = New ControleClienteFone(stringConexao)
                controle.CopiarToLocal()

                LogAtualizacao.Add("Cliente telefones auxiliares atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Cliente telefones auxiliares não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try
        End Function

        ''' <summary>
        ''' Replaces the local per-client prices with the full server table.
        ''' </summary>
        Public Function AtualizarClientesPrecos() As Boolean Implements IAtualizacao.AtualizarClientesPrecos
            Try

                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                Dim controle As ControleClientePreco = New ControleClientePreco(stringConexao)
                controle.Deletar(String.Empty)

                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto)
                SQLCreator.VersaoBanco = MireriaConfig.VersaoBanco
                controle = New ControleClientePreco(stringConexao)
                controle.CopiarToLocal()

                LogAtualizacao.Add("Cliente Preco Atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Cliente Preco não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Refreshes companies, company contacts, payment methods, cards, MFe integration tables,
        ''' card administrators, client types and print sectors in that order. Most steps read the
        ''' local rows into a list before deleting them and reinsert that list if the server copy
        ''' throws. The contact and print-sector steps keep no backup. A failure while restoring a
        ''' backup, or in a step without its own handler, leaves through the outer catch.
        ''' </summary>
        Public Function AtualizarOutrosCadastros() As Boolean Implements IAtualizacao.AtualizarOutrosCadastros
            Try
                'Atualizar dados da loja

                'Antes de copiar, realiza backup dos dados da empresa para fallback
                Dim backupEmpresaLocal As List(Of Empresa) = ControleFactory(Of Empresa).GetLocal.BuscarTodos()
                'Após realizar o backup dos dados da empresa local, ela é deletada
                ControleFactory(Of Empresa).GetLocal.Deletar(String.Empty)
                ' The inner handler keeps a failed company copy from stopping the rest of the
                ' method; the restored rows are what the company lookup below then finds.
                Try
                    'Depois é realizada a copia dos dados do servidor pra a local
                    ControleFactory(Of Empresa).GetServer.CopiarToLocal()
                Catch ex As Exception
                    'Se houver qualquer erro durante a cópia, os dados do backup são recolocados na base local
                    RetornarBackupBaseLocal(ControleFactory(Of Empresa).GetLocal(), backupEmpresaLocal)
                End Try

                ' Looks up the logged seller's store by the nome field in the local table just
                ' refreshed. When at least one row matches, the first becomes EmpresaLogada; with
                ' no match EmpresaLogada keeps its previous value.
                Dim lojaLogada = ControleFactory(Of Empresa).GetLocal.BuscarByField("nome", VendedorLogado.Loja)
                If Not lojaLogada Is Nothing Then
                    Dim objLoja As Empresa = Nothing
                    If lojaLogada.Count >= 1 Then EmpresaLogada = lojaLogada(0)
                End If

                'Restaurante_EmpresaContato
                Try
                    ' Contact errors are only logged, so a failure here leaves the local contact
                    ' table empty and the method carries on.
                    ControleFactory(Of EmpresaContato).GetLocal.Deletar(String.Empty)
                    ControleFactory(Of EmpresaContato).GetServer.CopiarToLocal()
                Catch ex As Exception
                    LogException.Main(ex, "", True)
                End Try


                'Fomra Pagamento Loja

                'Backup da tabela de forma pagamento
                Dim backupFormaPgto As List(Of FormaPagamento) = ControleFactory(Of FormaPagamento).GetLocal.BuscarTodos()
                ' Same backup, delete and restore sequence as the company table, applied to
                ' payment methods.
                ControleFactory(Of FormaPagamento).GetLocal.Deletar(String.Empty)
                Try
                    ControleFactory(Of FormaPagamento).GetServer.CopiarToLocal()
                Catch ex As Exception
                    'Se houver qualquer erro durante a cópia, os dados do backup são recolocados na base local
                    RetornarBackupBaseLocal(ControleFactory(Of FormaPagamento).GetLocal(), backupFormaPgto)
                End Try

                'Cartão de crédito
                Dim backupCartao As List(Of Cartao) = ControleFactory(Of Cartao).GetLocal.BuscarTodos()
                ' Cards are backed up first because the filter chosen below depends on server
                ' queries that can throw, and the catch reinserts the backup in that case.
                ControleFactory(Of Cartao).GetLocal.Deletar(Nothing)
                Try
                    Dim strWhere As String = String.Empty
                    ' Looks up the logged company on the server by CNPJ. If no row matches,
                    ' empresa is Nothing and reading it below throws, which the catch answers by
                    ' restoring the card backup; before version 82 the value is not read.
                    Dim empresa = ControleFactory(Of Empresa).GetServer.BuscarByWhere($"[CNPJ] LIKE '{EscaparValorSql(EmpresaLogada.CNPJ)}'").FirstOrDefault()
                    ' Before version 82 the copy takes cards with no origin store plus those of
                    ' the seller's store. From 82 on, a company with cartao_cadastro_proprio gets
                    ' only its own store's cards; otherwise the unassigned cards are copied when
                    ' the server has any, and the store's own cards when it has none.
                    If MireriaConfig.VersaoBanco < 82 Then
                        strWhere = $"{NameOf(Cartao.LojaOrigem)} IS NULL OR {NameOf(Cartao.LojaOrigem)}='' OR {NameOf(Cartao.LojaOrigem)}='{EscaparValorSql(VendedorLogado.Loja)}'"
                    Else
                        If empresa.cartao_cadastro_proprio Then
                            strWhere = $"{NameOf(Cartao.LojaOrigem)}='{EscaparValorSql(VendedorLogado.Loja)}'"
                        Else
                            ' This query only decides which filter to use; the rows it returns are
                            ' not copied themselves.
                            Dim cartoes = ControleFactory(Of Cartao).GetServer.BuscarByWhere($"({NameOf(Cartao.LojaOrigem)} IS NULL OR {NameOf(Cartao.LojaOrigem)}='')")
                            If cartoes.Count > 0 Then
                                strWhere = $"{NameOf(Cartao.LojaOrigem)} IS NULL OR {NameOf(Cartao.LojaOrigem)}=''"
                            Else
                                strWhere = $"{NameOf(Cartao.LojaOrigem)}='{EscaparValorSql(VendedorLogado.Loja)}'"
                            End If
                        End If
                    End If

                    ' The chosen criterion is passed straight through, so the empty initial value
                    ' is never used on a path that reaches this line.
                    ControleFactory(Of Cartao).GetServer.CopiarToLocal(strWhere)
                Catch ex As Exception
                    'Se houver qualquer erro durante a cópia, os dados do backup são recolocados na base local
                    RetornarBackupBaseLocal(ControleFactory(Of Cartao).GetLocal(), backupCartao)
                End Try

                ' MFe acquirer integration rows exist only from schema version 21 and are
                ' refreshed with the same backup and restore steps.
                If MireriaConfig.VersaoBanco >= 21 Then

                    Dim backupIntegrarMFeAdquirente As List(Of IntegrarLojasMFeAdquirente) = ControleFactory(Of IntegrarLojasMFeAdquirente).GetLocal.BuscarTodos()
                    ControleFactory(Of IntegrarLojasMFeAdquirente).GetLocal.Deletar(Nothing)
                    Try
                        ControleFactory(Of IntegrarLojasMFeAdquirente).GetServer.CopiarToLocal()
                    Catch ex As Exception
                        'Se houver qualquer erro durante a cópia, os dados do backup são recolocados na base local
                        RetornarBackupBaseLocal(ControleFactory(Of IntegrarLojasMFeAdquirente).GetLocal(), backupIntegrarMFeAdquirente)
                    End Try
                End If

                ' The MFe POS integration table has the same version 21 gate and the same backup
                ' and restore steps.
                If MireriaConfig.VersaoBanco >= 21 Then

                    Dim backupIntegrarMFePOS As List(Of IntegrarLojasMFePOS) = ControleFactory(Of IntegrarLojasMFePOS).GetLocal.BuscarTodos()
                    ControleFactory(Of IntegrarLojasMFePOS).GetLocal.Deletar(Nothing)
                    Try
                        ControleFactory(Of IntegrarLojasMFePOS).GetServer.CopiarToLocal()
                    Catch ex As Exception
                        'Se houver qualquer erro durante a cópia, os dados do backup são recolocados na base local
                        RetornarBackupBaseLocal(ControleFactory(Of IntegrarLojasMFePOS).GetLocal(), backupIntegrarMFePOS)
                    End Try
                End If

                'Cartão Administradora
                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                ' Card administrators use a controller built on the local connection string for
                ' the backup and the delete, while the restore uses a new controller on the
                ' default local connection.
                Dim controleCartaoAdministradora As New ControleCartaoAdministradora(stringConexao)
                Dim backupCartaoAdministradora As List(Of CartaoAdministradora) = controleCartaoAdministradora.BuscarTodos()
                controleCartaoAdministradora.Deletar(String.Empty)
                Try
                    ControleFactory(Of CartaoAdministradora).GetServer.CopiarToLocal()
                Catch ex As Exception
                    'Se houver qualquer erro durante a cópia, os dados do backup são recolocados na base local
                    RetornarBackupBaseLocal(New ControleCartaoAdministradora(StringConexaoFactory.GetDefaultStringConnectionLocal()), backupCartaoAdministradora)
                End Try

                'ClienteTipo
                Dim backUpClienteTipo As List(Of ClienteTipo) = ControleFactory(Of ClienteTipo).GetLocal.BuscarTodos()
                ' Client types follow the same backup, delete, copy and restore steps as the
                ' tables above.
                ControleFactory(Of ClienteTipo).GetLocal.Deletar(Nothing)
                Try
                    'Depois é realizada a copia dos dados do servidor pra a local
                    ControleFactory(Of ClienteTipo).GetServer.CopiarToLocal()
                Catch ex As Exception
                    'Se houver qualquer erro durante a cópia, os dados do backup são recolocados na base local
                    RetornarBackupBaseLocal(ControleFactory(Of ClienteTipo).GetLocal(), backUpClienteTipo)
                End Try

                'Setor Impressao
                If MireriaConfig.VersaoBanco >= 71 Then
                    ' Print sectors from version 71 are deleted and copied without a backup, so a
                    ' copy failure here reaches the outer catch with the local table already
                    ' empty.
                    ControleFactory(Of MercadoriaSetorImpressao).GetLocal.Deletar(Nothing)
                    ' Keeps sectors with no loja_origem or an empty one, plus those of the
                    ' seller's store, so shared and store-specific sectors are both available
                    ' locally.
                    ControleFactory(Of MercadoriaSetorImpressao).GetServer.CopiarToLocal($"{NameOf(MercadoriaSetorImpressao.loja_origem)} IS NULL OR {NameOf(MercadoriaSetorImpressao.loja_origem)}='' OR {NameOf(MercadoriaSetorImpressao.loja_origem)}='{EscaparValorSql(VendedorLogado.Loja)}'")
                End If
                Return True
            Catch ex As Exception
                ' One combined message covers every step above, because the outer handler cannot
                ' tell which one failed.
                LogAtualizacao.Add("Integrar Lojas, Cartoes de Créditos, Setores de impressão e Formas de Pagamento não atualizados")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try
        End Function


        ''' <summary>
        ''' Unlike most methods here, it does not assign SQLCreator.VersaoBanco, so the copy runs
        ''' with whatever value an earlier call left there.
        ''' </summary>
        Public Function AtualizarIndicadores() As Boolean Implements IAtualizacao.AtualizarIndicadores
            Try

                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                Dim controle As ControleIndicador = New ControleIndicador(stringConexao)
                controle.Deletar(String.Empty)

                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto)
                controle = New ControleIndicador(stringConexao)
                controle.CopiarToLocal()

                LogAtualizacao.Add("Indicadores Atualizados")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Indicadores não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Same delete-then-copy order with no version assignment, applied to the fuel station
        ''' nozzle table.
        ''' </summary>
        Public Function AtualizarPostoBicos() As Boolean Implements IAtualizacao.AtualizarPostoBicos
            Try

                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                Dim controle As ControlePostoBico = New ControlePostoBico(stringConexao)
                controle.Deletar(String.Empty)

                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto)
                controle = New ControlePostoBico(stringConexao)
                controle.CopiarToLocal()

                LogAtualizacao.Add("Posto Bicos Atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Postos Bicos não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Maps one seller to a table-side user, using the seller ID for both Codigo and ID and
        ''' turning the HabilitarGarcom flag into 1 or 0, then inserts it through the default MySQL
        ''' connection.
        ''' </summary>
        Private Shared Sub InserirUsuario(vendedor As Vendedor)
            Dim controle As ControleMesaUsuario

            Dim mesaUsuario = New MesaUsuario
            mesaUsuario.Codigo = vendedor.ID
            mesaUsuario.ID = vendedor.ID
            mesaUsuario.Nome = vendedor.Nome
            mesaUsuario.Senha = vendedor.Senha
            mesaUsuario.TipoViaImpressao = vendedor.Restaurante_TipoViaImpressao
            mesaUsuario.HabilitarGarcom = If(vendedor.HabilitarGarcom, 1, 0)

            controle = New ControleMesaUsuario(StringConexaoFactory.GetDefaultStringConnectionMySql)
            controle.Inserir(mesaUsuario, False)
        End Sub

        ''' <summary>
        ''' Deletes the table-side users with an empty criterion, so AtualizarUsuarioMesa can insert
        ''' the whole list again.
        ''' </summary>
        Private Shared Sub RemoverUsuarios()
            Dim controle As ControleMesaUsuario = New ControleMesaUsuario(StringConexaoFactory.GetDefaultStringConnectionMySql)
            controle.Deletar(String.Empty)
        End Sub

        ''' <summary>
        ''' Works only when the bar database is MySQL and otherwise returns without changes. Users
        ''' are removed before the insert loop, so the table ends up holding only the sellers
        ''' inserted below.
        ''' </summary>
        Private Sub AtualizarUsuarioMesa(lista As List(Of Vendedor))
            If MireriaConfig.BAR_TipoBanco <> TipoServidor.MySql Then
                Return
            End If

            RemoverUsuarios()

            ' Sellers with an empty password are skipped; Visual Basic string comparison treats
            ' Nothing as an empty string, so sellers with no password at all are skipped too.
            For Each f As Vendedor In (From vendedor As Vendedor In lista Where vendedor.Senha <> String.Empty).ToList()
                InserirUsuario(f)
            Next
        End Sub


#Region "Mesa mercadoria"
        ''' <summary>
        ''' Works only with the mobility service enabled. It issues one delete per merchandise item,
        ''' for example "ID=15" for an item whose ID is 15, and leaves the rebuilt controller in the
        ''' shared field.
        ''' </summary>
        Private Shared Sub RemoverMesaMercadorias(mListaMercadorias As List(Of Mercadoria))
            If Not MireriaConfig.Mobilidade_AtivarServico Then
                Return
            End If

            Dim strConexao As String = StringConexaoFactory.GetDefaultStringConnectionMySql()

            controleMesaMercadoria = New ControleMesaMercadoria(strConexao)

            For Each mercadoria As Mercadoria In mListaMercadorias
                controleMesaMercadoria.Deletar(String.Format("ID={0}", mercadoria.ID))
            Next

        End Sub

        ''' <summary>
        ''' Copying goes through the instance controller, with the default MySQL connection string
        ''' passed as the copy argument.
        ''' </summary>
        Private Sub CopiarMesaMercadoria()
            GetControleMesaMercadoria.Copiar(StringConexaoFactory.GetDefaultStringConnectionMySql())
        End Sub

        ''' <summary>
        ''' Builds a fifteen-column table-side merchandise table from the source rows. Only rows
        ''' whose SM_NaoEnviarPalm equals 0 are kept, the group name is upper-cased, and Boolean
        ''' flags become 1 or 0, so a True ViaBar is stored as 1 and a DBNull one as 0.
        ''' </summary>
        Private Function GetMesaMercadoriaDataTableFromMercadorias(mListaMercadorias As DataTable) As DataTable
            Dim tabela = New DataTable

            ' Any exception while building rows is logged and rethrown, so no partial table is
            ' returned.
            Try
                tabela.Columns.Add("id", GetType(Integer))
                tabela.Columns.Add("descricao", GetType(String))
                tabela.Columns.Add("grupo", GetType(String))
                tabela.Columns.Add("preco", GetType(Decimal))
                tabela.Columns.Add("preco_promocao", GetType(Decimal))
                tabela.Columns.Add("referencia", GetType(String))
                tabela.Columns.Add("temAcompanhamento", GetType(Integer))
                tabela.Columns.Add("ViaBar", GetType(Integer))
                tabela.Columns.Add("ViaCozinha", GetType(Integer))
                tabela.Columns.Add("naoCobrarTaxaServico", GetType(Integer))
                tabela.Columns.Add("naovender", GetType(Integer))
                tabela.Columns.Add("quantidadeAcompanhamento", GetType(Integer))
                tabela.Columns.Add("IDRestauranteSetor", GetType(Long))
                tabela.Columns.Add("Restaurante_Pizza", GetType(Integer))
                tabela.Columns.Add("Restaurante_TipoCalculo", GetType(Integer))

                Dim mercadoria As DataRow
                For index As Integer = 0 To mListaMercadorias.Rows.Count - 1
                    mercadoria = mListaMercadorias.Rows(index)
                    ' Only rows with SM_NaoEnviarPalm equal to 0 are included in the output table.
                    If mercadoria("SM_NaoEnviarPalm") = 0 Then

                        ' Values are passed by position, so their order must match the Columns.Add
                        ' calls above; adding or moving a column means changing both lists
                        ' together.
                        tabela.Rows.Add(
                                   TratarDBNull(mercadoria("ID"), 0),
                                   TratarDBNull(mercadoria("Descricao"), String.Empty),
                                   TratarDBNull(mercadoria("Grupo"), String.Empty).ToString.ToUpper,
                                   TratarDBNull(mercadoria("PrecoVenda"), 0),
                                   TratarDBNull(mercadoria("PromocaoPreco"), 0),
                                   TratarDBNull(mercadoria("Referencia"), 0),
                                   IIf(TratarDBNull(mercadoria("TemAcompanhamento"), False), 1, 0),
                                   IIf(TratarDBNull(mercadoria("ViaBar"), False), 1, 0),
                                   IIf(TratarDBNull(mercadoria("ViaCozinha"), False), 1, 0),
                                   IIf(TratarDBNull(mercadoria("NaoCobrarTaxaServico"), False), 1, 0),
                                   IIf(TratarDBNull(mercadoria("NaoVender"), False), 1, 0),
                                   TratarDBNull(mercadoria("QuantidadeAcompanhamentos"), 0),
                                   TratarDBNull(mercadoria("IDRestauranteSetor"), 0),
                                   IIf(TratarDBNull(mercadoria("Restaurante_Pizza"), False), 1, 0),
                                   IIf(TratarDBNull(mercadoria("Restaurante_TipoCalculo"), False), 1, 0)
                                   )
                    End If
                Next
            Catch exp As Exception
                ' The exception is logged here and then rethrown unchanged to the caller.
                LogException.Main(exp, "", True)
                Throw
            End Try

            Return tabela
        End Function

        ''' <summary>
        ''' Returns the default for database nulls and the field value itself for anything else,
        ''' including Nothing.
        ''' </summary>
        Private Function TratarDBNull(ByVal campo As Object, ByVal valorPadrao As Object) As Object
            If IsDBNull(campo) Then
                Return valorPadrao
            End If

            Return campo
        End Function

#End Region

        ''' <summary>
        ''' Reads every seller from the server and rebuilds the table-side users only when both the
        ''' bar module and the mobility service are on; otherwise it reports success without
        ''' changes.
        ''' </summary>
        Public Function AtualizarUsuarios() As Boolean Implements IAtualizacao.AtualizarUsuarios
            Try
                If MireriaConfig.Modulos_HabilitarBar AndAlso MireriaConfig.Mobilidade_AtivarServico Then
                    Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto)
                    Dim controle As New ControleVendedor(stringConexao)
                    Dim lista As List(Of Vendedor) = controle.BuscarTodos()
                    AtualizarUsuarioMesa(lista)
                    LogAtualizacao.Add("Usuarios Comanda Eletronica Atualizado")
                End If
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Usuarios Comanda Eletronica não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Passes the default DateTime, which makes the overload below skip its change check and
        ''' always rewrite the promotions.
        ''' </summary>
        Public Function AtualizarPromocoes() As Boolean Implements IAtualizacao.AtualizarPromocoes
            Dim dataAtualizacao As DateTime
            Return AtualizarPromocoes(dataAtualizacao)
        End Function

        ''' <summary>
        ''' With a date given, it first fetches every server promotion and rewrites nothing when
        ''' none was launched at or after the stored last promotion update, reporting success. The
        ''' date value itself only switches this check on; the comparison uses the stored time. The
        ''' current local promotions are kept in ListaPromocoesAnteriores before the rewrite.
        ''' </summary>
        Public Function AtualizarPromocoes(dataAtualizacao As DateTime) As Boolean Implements IAtualizacao.AtualizarPromocoes
            Try
                Dim driver = New Driver(Of MercadoriaPromocao)(StringConexaoFactory.GetDefaultStringConnectionRemoto())
                Dim houvePromocaoAtiva As Boolean = True

                If dataAtualizacao <> Nothing Then
                    Dim listaPromocoesAtualizacao As List(Of MercadoriaPromocao) = ControleFactory(Of MercadoriaPromocao).GetServer.BuscarTodos()
                    houvePromocaoAtiva = (From p As MercadoriaPromocao In listaPromocoesAtualizacao Where p.Lancamento_DataHora >= MireriaConfig.Promocoes_DataHoraUltimaAtualizacao).Count > 0

                    ListaPromocoesAnteriores = ControleFactory(Of MercadoriaPromocao).GetLocal.BuscarTodos()
                End If

                If Not houvePromocaoAtiva Then
                    Return True
                End If

                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                Dim controle As New ControleMercadoriaPromocao(stringConexao)
                controle.Deletar(String.Empty)

                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto)
                controle = New ControleMercadoriaPromocao(stringConexao)
                controle.CopiarToLocal(GetCriterioPromocaoByVersaoBanco(MireriaConfig.VersaoBanco))

                ' The per-store promotion table exists from version 65, matching the Ativa
                ' criterion that GetCriterioPromocaoByVersaoBanco starts using at that version.
                If MireriaConfig.VersaoBanco >= 65 Then
                    stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                    Dim controlePromocaoLoja As New ControleMercadoriaPromocaoLoja(stringConexao)
                    controlePromocaoLoja.Deletar(String.Empty)

                    stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Remoto)
                    controlePromocaoLoja = New ControleMercadoriaPromocaoLoja(stringConexao)
                    controlePromocaoLoja.CopiarToLocal()
                End If

                ' Stores the time read through the remote connection instead of the local clock,
                ' so the next comparison with server launch times uses a server-side time.
                MireriaConfig.Promocoes_DataHoraUltimaAtualizacao = driver.GetDateTime()
                LogAtualizacao.Add("Promoção atualizada")

                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Promoção não atualizada")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Version 64 yields "0 = 0", which copies every promotion; version 65 or later copies only
        ''' rows with Ativa different from 0.
        ''' </summary>
        Private Function GetCriterioPromocaoByVersaoBanco(versaoBancoRetaguarda As Integer) As String
            If versaoBancoRetaguarda < 65 Then
                Return "0 = 0"
            End If

            Return "Ativa<>0"
        End Function

        ''' <summary>
        ''' An empty local table receives a full copy. Otherwise the first server row replaces the
        ''' first local row but keeps the local ID and VersaoBancoCache, so the update targets the
        ''' existing row and the cached version is not overwritten. With no server row the local
        ''' settings stay as they are.
        ''' </summary>
        Public Function AtualizarConfiguracaoGeral() As Boolean Implements IAtualizacao.AtualizarConfiguracaoGeral
            Try
                Dim controleLocal As ControleConfiguracaoGeral = ControleFactory(Of ConfiguracaoGeral).GetLocal()
                Dim listaLocal As List(Of ConfiguracaoGeral) = controleLocal.BuscarTodos()

                Dim controleServer As ControleConfiguracaoGeral = ControleFactory(Of ConfiguracaoGeral).GetServer()

                If listaLocal.Count = 0 Then
                    controleServer.CopiarToLocal()
                Else
                    Dim configuracaoLocal As ConfiguracaoGeral = listaLocal.FirstOrDefault

                    Dim configuracaoServer As ConfiguracaoGeral = controleServer.BuscarTodos.FirstOrDefault()
                    If Not configuracaoServer Is Nothing Then
                        Dim versaoBancoCache As Integer = configuracaoLocal.VersaoBancoCache
                        Dim id As Integer = configuracaoLocal.ID
                        configuracaoLocal = configuracaoServer
                        configuracaoLocal.ID = id
                        configuracaoLocal.VersaoBancoCache = versaoBancoCache
                        controleLocal.Atualizar(configuracaoLocal)
                    End If
                End If

                ' Returns True after logging; a failure goes through the catch and writes the
                ' failure message instead.
                listaLocal = Nothing

                LogAtualizacao.Add("Configuração Geral atualizada")

                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Configuração Geral não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try
        End Function

        ''' <summary>
        ''' Reinserts the backed-up rows one at a time through a controller typed as Object, so
        ''' Inserir is resolved at run time. If one insert throws, the remaining rows are not
        ''' reinserted and the exception leaves through the caller's catch block.
        ''' </summary>
        Private Sub RetornarBackupBaseLocal(ByVal mControle As Object, ByVal mLista As IEnumerable(Of ModeloBase))
            mLista.ToList.ForEach(Function(itemDados) As Object
                                      Return mControle.Inserir(itemDados)
                                  End Function)
        End Sub

        ''' <summary>
        ''' Doubles each single quote so a value can sit inside a quoted SQL literal; Loja D'Oeste
        ''' becomes Loja D''Oeste.
        ''' </summary>
        Private Shared Function EscaparValorSql(ByVal valor As String) As String
            Return Replace(valor, "'", "''")
        End Function

#End Region

    End Class

End Namespace
