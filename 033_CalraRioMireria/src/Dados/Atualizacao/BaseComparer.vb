' Refreshes the local sales database from the back-office (Retaguarda) server, with one table
' family per public method of IAtualizacao. Most methods follow the same cycle: build a control on
' the Vendas connection, delete all its rows, then build a control on the Retaguarda connection
' and call CopiarToLocal. Each method writes a success or failure line into LogAtualizacao and
' returns a Boolean instead of throwing. Many steps are gated on version numbers read from
' MireriaConfig or SQLCreator, and AtualizarGruposAdicionais writes SQLCreator.VersaoBanco, so
' methods that run after it see that value. Bar-related steps write to a separate MySQL database,
' and Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text

Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util

Namespace Dados.Atualizacao
    ''' <summary>
    ''' Each instance caches its lazily built controls in the m-prefixed fields. The two Shared
    ''' control fields are common to all instances and are reassigned by the Shared helpers that use
    ''' them.
    ''' </summary>
    Public Class BaseComparer
        Implements IAtualizacao

        ''' <summary>
        ''' Accumulates result lines in call order. Nothing in this class clears it, so a reused
        ''' instance keeps the lines from earlier runs.
        ''' </summary>
        Public Property LogAtualizacao As New List(Of String) Implements IAtualizacao.LogAtualizacao
        ''' <summary>
        ''' Shared across all instances and assigned only by RemoverMesaMercadorias; it is separate
        ''' from the instance field mControleMesaMercadoria used by AtualizarEstoque.
        ''' </summary>
        Private Shared controleMesaMercadoria As ControleMesaMercadoria


        ''' <summary>
        ''' Recomputed at the start of every AtualizarEstoque run; GetControleMercadoria reads it to
        ''' choose which product control to build.
        ''' </summary>
        Public Property ConverterPromocao As Boolean Implements IAtualizacao.ConverterPromocao
        Private mControlePDVConfig As ControlePDVConfig

        ''' <summary>
        ''' Built on the first call and reused afterwards; it points at the local default connection
        ''' and is tagged as Vendas with the configured server type.
        ''' </summary>
        Private Function GetControlePDVConfig() As ControlePDVConfig
            If mControlePDVConfig Is Nothing Then
                mControlePDVConfig = New ControlePDVConfig(StringConexaoFactory.GetDefaultStringConnectionLocal())
                mControlePDVConfig.Servidor = MireriaConfig.ServidorTipo
                mControlePDVConfig.Local = Enuns.TipoLocal.Vendas
            End If
            Return mControlePDVConfig
        End Function

        Private mControleMercadoriaLoja As ControleMercadoriaLoja

        ''' <summary>
        ''' Lazily builds and caches a control on the remote default connection, tagged as
        ''' Retaguarda.
        ''' </summary>
        Private Function GetControleMercadoriaLoja() As ControleMercadoriaLoja
            If mControleMercadoriaLoja Is Nothing Then
                mControleMercadoriaLoja =
                    New ControleMercadoriaLoja(StringConexaoFactory.GetDefaultStringConnectionRemoto())
                mControleMercadoriaLoja.Servidor = MireriaConfig.ServidorTipo
                mControleMercadoriaLoja.Local = Enuns.TipoLocal.Retaguarda
            End If
            Return mControleMercadoriaLoja
        End Function

        Private mControleMercadoriaLojaLocal As ControleMercadoriaLoja

        ''' <summary>
        ''' Works like GetControleMercadoriaLoja but against the local default connection tagged as
        ''' Vendas; it has its own field so both controls can coexist.
        ''' </summary>
        Private Function GetControleMercadoriaLojaLocal() As ControleMercadoriaLoja
            If mControleMercadoriaLojaLocal Is Nothing Then
                mControleMercadoriaLojaLocal = New ControleMercadoriaLoja(StringConexaoFactory.GetDefaultStringConnectionLocal())
                mControleMercadoriaLojaLocal.Servidor = MireriaConfig.ServidorTipo
                mControleMercadoriaLojaLocal.Local = Enuns.TipoLocal.Vendas
            End If
            Return mControleMercadoriaLojaLocal
        End Function

        Private mControleMesaMercadoria As ControleMesaMercadoria

        ''' <summary>
        ''' Lazily builds the bar-side control on the MySQL connection. Its server type comes from
        ''' BAR_TipoBanco rather than ServidorTipo, and the cached control is reused by every later
        ''' AtualizarEstoque call on this object.
        ''' </summary>
        Private Function GetControleMesaMercadoria() As ControleMesaMercadoria
            If mControleMesaMercadoria Is Nothing Then
                mControleMesaMercadoria = New ControleMesaMercadoria(StringConexaoFactory.GetDefaultStringConnectionMySql())
                mControleMesaMercadoria.Servidor = MireriaConfig.BAR_TipoBanco
                mControleMesaMercadoria.Local = Enuns.TipoLocal.Bar
            End If
            Return mControleMesaMercadoria
        End Function

        ''' <summary>
        ''' Replaces the local product and per-store product rows with server copies, then reloads
        ''' the product autocomplete from the freshly filled local table. When both the bar module
        ''' and the mobility service are on, it also mirrors products to the MySQL bar database.
        ''' </summary>
        Public Function AtualizarEstoque() As Boolean Implements IAtualizacao.AtualizarEstoque
            Try
                ' This must run before GetControleMercadoria is called below, because that method
                ' reads this property to choose the control type.
                ConverterPromocao = VerificarConversaoPromocao()

                ' Both local tables are emptied before copying. If a copy then fails, the method
                ' returns False and leaves these tables empty.
                ControleFactory(Of Mercadoria).GetLocal.Deletar(String.Empty)
                ControleFactory(Of MercadoriaLoja).GetLocal.Deletar(String.Empty)
                Dim where As String = String.Empty
                ' And evaluates both version checks, unlike AndAlso. Example: VersaoBanco 50 with
                ' VersaoMemoriaFiscal 2 copies only rows whose FiltroMemoriaFiscalLoja equals the
                ' logged company name, while VersaoBanco 47 copies every row.
                If SQLCreator.VersaoBanco >= 48 And SQLCreator.VersaoMemoriaFiscal >= 2 Then
                    ' EscaparValorSql doubles single quotes, so a name such as O'Neil becomes
                    ' O''Neil inside the literal.
                    where = $" FiltroMemoriaFiscalLoja = '{EscaparValorSql(Sessao.EmpresaLogada.Nome)}' "
                    ' GetControleMercadoria returns Object, so CopiarToLocal is resolved by late
                    ' binding at run time on whichever control was built.
                    GetControleMercadoria.CopiarToLocal($" {where} ")
                Else
                    GetControleMercadoria.CopiarToLocal()
                End If

                ' The per-store rows copied below are limited to the logged salesperson's store.
                Dim whereLoja = $"[loja]='{EscaparValorSql(Sessao.VendedorLogado.Loja)}'"
                ControleFactory(Of MercadoriaLoja).GetServer.CopiarToLocal(whereLoja)
                Dim controle As ControleMercadoria = ControleFactory(Of Mercadoria).GetLocal()
                ' This reads from the local table just filled, so the autocomplete reflects the
                ' copy above.
                Sessao.BaseAutocompletes.Carregar(Sessao.BaseAutocompletes.Tipo.Mercadoria, controle.BuscarByQuery(Nothing))

                ' Because of AndAlso, when the bar module is off the mobility flag is not read and
                ' the MySQL database is not touched.
                If MireriaConfig.Modulos_HabilitarBar AndAlso MireriaConfig.Mobilidade_AtivarServico Then
                    GetControleMesaMercadoria.Deletar(String.Empty)
                    CopiarMesaMercadoria()
                End If

                LogAtualizacao.Add("Estoque atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Estoque não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Builds a fresh control on every call, both on the Retaguarda connection. A True
        ''' ConverterPromocao yields ControleMercadoria, and False yields
        ''' ControleMercadoriaConversaoPromocao. Because the return type is Object, callers reach
        ''' its members through late binding.
        ''' </summary>
        Private Function GetControleMercadoria() As Object
            If ConverterPromocao Then
                Return New ControleMercadoria(StringConexaoFactory.GetStringConexao(
                                                MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda))
            Else
                Return New ControleMercadoriaConversaoPromocao(StringConexaoFactory.GetStringConexao(
                                                MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda))
            End If
        End Function

        ''' <summary>
        ''' Refreshes the composition rows with delete-then-copy. For SQLCreator.VersaoBanco 68 or
        ''' higher, it also refreshes the combo and combo-item tables the same way.
        ''' </summary>
        Public Function AtualizarEstoqueComposicao() As Boolean Implements IAtualizacao.AtualizarEstoqueComposicao
            Try
                Dim stringConexao As String =
                        StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)
                Dim stringConexaoRetaguarda As String =
                        StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)

                Dim controle = New ControleMercadoriaComposicao(stringConexao)
                controle.Deletar(String.Empty)

                controle = New ControleMercadoriaComposicao(stringConexaoRetaguarda)
                controle.CopiarToLocal()

                LogAtualizacao.Add("Composição atualizada")

                ' This reads SQLCreator.VersaoBanco, which AtualizarGruposAdicionais overwrites if
                ' it ran earlier. Example: version 68 also refreshes combos, while 67 stops after
                ' composition and still returns True.
                If SQLCreator.VersaoBanco >= 68 Then
                    ' Combos are copied before their items, and each of the two tables is wiped
                    ' and refilled on its own.
                    ControleFactory(Of MercadoriaCombo).GetLocal.Deletar(String.Empty)
                    ControleFactory(Of MercadoriaCombo).GetServer.CopiarToLocal()
                    LogAtualizacao.Add("Mercadoria combo")

                    ControleFactory(Of MercadoriaComboItem).GetLocal.Deletar(String.Empty)
                    ControleFactory(Of MercadoriaComboItem).GetServer.CopiarToLocal()
                    LogAtualizacao.Add("Mercadoria combo item")
                End If

                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Composição não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Reports success without reading or changing any table.
        ''' </summary>
        Public Function AtualizarEstoqueLojas() As Boolean Implements IAtualizacao.AtualizarEstoqueLojas
            Return True
        End Function

        ''' <summary>
        ''' Returns False only when MireriaConfig.VersaoBanco is at least 68 and
        ''' SQLCreator.VersaoMemoriaFiscal is at least 2. Any other combination, or an exception
        ''' while reading the values, gives True. Example: 70 and 2 give False, while 67 and 5 give
        ''' True.
        ''' </summary>
        Private Function VerificarConversaoPromocao() As Boolean
            Try
                If MireriaConfig.VersaoBanco >= 68 And SQLCreator.VersaoMemoriaFiscal >= 2 Then
                    Return False
                End If

                Return True
            Catch ex As Exception
                Return True
            End Try

        End Function

        ''' <summary>
        ''' Delete-then-copy of Bairro rows; the control variable is reused but is rebuilt against
        ''' Retaguarda before the copy.
        ''' </summary>
        Public Function AtualizarBairros() As Boolean Implements IAtualizacao.AtualizarBairros
            Try
                Dim stringConexao As String =
                        StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)

                Dim controle As New ControleBairro(stringConexao)
                controle.Deletar(String.Empty)


                stringConexao = StringConexaoFactory.GetStringConexao(
                                                MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
                controle = New ControleBairro(stringConexao)
                controle.CopiarToLocal()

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
        ''' Below version 14 the method reports success without reading or changing anything.
        ''' </summary>
        Public Function AtualizarGrupos() As Boolean Implements IAtualizacao.AtualizarGrupos
            If MireriaConfig.VersaoBanco < 14 Then
                Return True
            Else
                Try
                    Dim stringConexao As String =
                            StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)

                    Dim controle As New ControleGrupo(stringConexao)
                    controle.Deletar(String.Empty)


                    stringConexao = StringConexaoFactory.GetStringConexao(
                                                    MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
                    controle = New ControleGrupo(stringConexao)
                    controle.CopiarToLocal()

                    ' A failure in the additional groups returns False after the main group table
                    ' has already been replaced, and the success line below is not logged.
                    If Not AtualizarGruposAdicionais() Then Return False

                    LogAtualizacao.Add("Grupos Atualizado")

                    Return True
                Catch ex As Exception
                    LogAtualizacao.Add("Grupos não atualizado")
                    LogAtualizacao.Add("[" & ex.Message & "]")
                    LogException.Main(ex, "", True)
                End Try
                Return False
            End If
        End Function
        ''' <summary>
        ''' Refreshes the additional-group table from version 68 up; lower versions return True and
        ''' leave the table untouched.
        ''' </summary>
        Private Function AtualizarGruposAdicionais() As Boolean
            If MireriaConfig.VersaoBanco < 68 Then Return True
            Try
                'Atualizo o grupo_adicional
                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)

                Dim controle = New ControleGrupoAdicional(stringConexao)
                controle.Deletar(String.Empty)
                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)

                ' Copies the configured version into the shared SQLCreator value before the server
                ' control is built. Later reads of SQLCreator.VersaoBanco, such as those in
                ' AtualizarEstoque and AtualizarEstoqueComposicao, see this value.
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
        ''' Replaces the local clients with the server copy and reloads the client autocomplete from
        ''' the local table.
        ''' </summary>
        Public Function AtualizarCliente() As Boolean Implements IAtualizacao.AtualizarCliente

            Try
                Dim controleCliente As ControleCliente = ControleFactory(Of Cliente).GetLocal()
                controleCliente.ManterConexaoAberta = False
                controleCliente.Deletar(String.Empty)
                ControleFactory(Of Cliente).GetServer.CopiarToLocal()
                ' The local control is reused after the server copy, so the autocomplete is built
                ' from the freshly copied rows.
                Sessao.BaseAutocompletes.Carregar(Sessao.BaseAutocompletes.Tipo.Cliente, controleCliente.BuscarByWhereDataTable(""))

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
        ''' Delete-then-copy through the factory's local and server controls, with no filter on the
        ''' copy.
        ''' </summary>
        Public Function AtualizarClienteCreditoSaldo() As Boolean Implements IAtualizacao.AtualizarClienteCreditoSaldo
            Try
                ControleFactory(Of ClienteCreditoSaldo).GetLocal.Deletar(String.Empty)
                ControleFactory(Of ClienteCreditoSaldo).GetServer.CopiarToLocal()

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
        ''' Client phone rows follow the delete-then-copy cycle. On failure the function ends
        ''' without an explicit Return, so Visual Basic returns the default False.
        ''' </summary>
        Public Function AtualizarClienteFones() As Boolean Implements IAtualizacao.AtualizarClienteFones
            Try
                Dim stringConexao As String =
                        StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)
                Dim controle As New ControleClienteFone(stringConexao)
                controle.Deletar(String.Empty)

                stringConexao = StringConexaoFactory.GetStringConexao(
                                                MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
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
        ''' Per-client price rows follow the same delete-then-copy cycle, copying every server row.
        ''' </summary>
        Public Function AtualizarClientesPrecos() As Boolean Implements IAtualizacao.AtualizarClientesPrecos
            Try
                Dim stringConexao As String =
                        StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)
                Dim controle As New ControleClientePreco(stringConexao)
                controle.Deletar(String.Empty)

                stringConexao = StringConexaoFactory.GetStringConexao(
                                                MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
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
        ''' Refreshes companies, company contacts, payment forms and cards, and from version 21 also
        ''' store integrations, card administrators, client types and print sectors. Most tables are
        ''' snapshotted with BuscarTodos before being wiped. If the server copy throws, the snapshot
        ''' is reinserted through retornarBackupBaseLocal so the local table is refilled. An error
        ''' outside those inner Try blocks logs one combined message, and the function then returns
        ''' the default False.
        ''' </summary>
        Public Function AtualizarOutrosCadastros() As Boolean Implements IAtualizacao.AtualizarOutrosCadastros

            Try

                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)

                Dim controle As New ControleEmpresa(stringConexao)
                ' The snapshot is taken before the delete so it can be restored if the copy below
                ' fails.
                Dim listaEmpresasBackupLocal = controle.BuscarTodos()

                'Deleta os registro
                controle.Deletar(String.Empty)

                Try
                    stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)

                    controle = New ControleEmpresa(stringConexao)
                    controle.CopiarToLocal()
                Catch ex As Exception
                    ' The restore goes through a new control built on
                    ' GetDefaultStringConnectionLocal, not on the Vendas connection string used
                    ' for the delete.
                    retornarBackupBaseLocal(New ControleEmpresa(StringConexaoFactory.GetDefaultStringConnectionLocal), listaEmpresasBackupLocal)
                End Try

                'Pega a empresa logada, pois será usado nas outras tabelas
                Dim listaEmpresa = controle.BuscarByField("nome", Sessao.VendedorLogado.Loja)

                ' When the copy succeeded, controle is the Retaguarda control, so the company
                ' lookup by store name reads the server table. The first match becomes
                ' Sessao.EmpresaLogada, which the card filter below and AtualizarEstoque rely on.
                ' With no match, the previous session company stays.
                If listaEmpresa IsNot Nothing Then
                    Dim empresa As Empresa = Nothing
                    If listaEmpresa.Count >= 1 Then
                        Sessao.EmpresaLogada = listaEmpresa.Item(0)
                    End If
                End If

                ' Contacts have no snapshot. If the copy fails after the delete, the error is only
                ' logged, the contact table stays empty, and the method carries on.
                Try
                    DeletarItensEmpresaContatos()

                    stringConexao = StringConexaoFactory.GetStringConexao(
                                MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
                    Dim controleEmpresaContato As New ControleEmpresaContato(stringConexao)
                    controleEmpresaContato.CopiarToLocal()
                Catch ex As Exception
                    LogException.Main(ex, "", True)
                End Try

                'Atualizando as formas de pagamento
                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)
                Dim ctFormaPagamento = New ControleFormaPagamento(stringConexao)
                ' This snapshot restores the payment forms if the server copy fails.
                Dim listaFormaPagamentoBackupLocal = ctFormaPagamento.BuscarTodos()

                ctFormaPagamento.Deletar(String.Empty)

                Try
                    stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
                    ctFormaPagamento = New ControleFormaPagamento(stringConexao)
                    ctFormaPagamento.CopiarToLocal()

                Catch ex As Exception
                    retornarBackupBaseLocal(New ControleFormaPagamento(StringConexaoFactory.GetDefaultStringConnectionLocal), listaFormaPagamentoBackupLocal)
                End Try

                'Atualizando Cartao
                Dim whereLoja As String
                ' The card snapshot is taken first, and both the delete and the filter choice run
                ' before the copy. Any exception while choosing the filter inside the Try
                ' therefore also restores the snapshot.
                Dim listaCartaoBackupLocal = ControleFactory(Of Cartao).GetLocal.BuscarTodos

                ControleFactory(Of Cartao).GetLocal.Deletar(String.Empty)
                Try
                    whereLoja = String.Empty
                    ' The server company is matched by the session company's CNPJ using LIKE.
                    ' FirstOrDefault gives Nothing when no row matches; at version 82 or above,
                    ' the property read below then throws and the restore runs.
                    Dim empRetaguarda = ControleFactory(Of Empresa).GetServer.BuscarByWhere($"[CNPJ] LIKE '{EscaparValorSql(Sessao.EmpresaLogada.CNPJ)}'").FirstOrDefault()
                    ' Below version 82, cards with no origin store are copied along with the
                    ' current store's cards. From 82, a company flagged cartao_cadastro_proprio
                    ' gets only its own store's cards. Otherwise, shared cards with an empty
                    ' origin are used if the server has any, or else the store's own cards.
                    ' Example: version 90, flag False and three shared cards on the server copies
                    ' only those three.
                    If MireriaConfig.VersaoBanco < 82 Then
                        whereLoja = $"LojaOrigem IS NULL OR LojaOrigem='' OR LojaOrigem='{EscaparValorSql(Sessao.VendedorLogado.Loja)}'"
                    Else
                        If empRetaguarda.cartao_cadastro_proprio Then
                            whereLoja = $"LojaOrigem='{EscaparValorSql(Sessao.VendedorLogado.Loja)}'"
                        Else
                            Dim cartoes = ControleFactory(Of Cartao).GetServer.BuscarByWhere($"(LojaOrigem IS NULL OR LojaOrigem='')")
                            If cartoes.Count > 0 Then
                                whereLoja = $"LojaOrigem IS NULL OR LojaOrigem=''"
                            Else
                                whereLoja = $"LojaOrigem='{EscaparValorSql(Sessao.VendedorLogado.Loja)}'"
                            End If
                        End If
                    End If
                    ControleFactory(Of Cartao).GetServer.CopiarToLocal(whereLoja)
                Catch ex As Exception
                    retornarBackupBaseLocal(New ControleCartao(StringConexaoFactory.GetDefaultStringConnectionLocal), listaCartaoBackupLocal)
                End Try

                ' This means version 21 or higher. Each table inside repeats the snapshot, delete,
                ' copy and restore-on-failure pattern.
                If Not MireriaConfig.VersaoBanco < 21 Then
                    'Atualizando Integrar Lojas MFeAdquirente
                    stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)
                    Dim cITegrarLojaMFeTEF As New ControleIntegrarLojasMFeAdquirente(stringConexao)
                    Dim listCITegrarLojaMFeTEF = cITegrarLojaMFeTEF.BuscarTodos()

                    cITegrarLojaMFeTEF.Deletar(String.Empty)

                    Try
                        stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
                        cITegrarLojaMFeTEF = New ControleIntegrarLojasMFeAdquirente(stringConexao)
                        cITegrarLojaMFeTEF.CopiarToLocal()
                    Catch ex As Exception
                        retornarBackupBaseLocal(New ControleIntegrarLojasMFeAdquirente(StringConexaoFactory.GetDefaultStringConnectionLocal), listCITegrarLojaMFeTEF)
                    End Try

                    stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)
                    Dim cIntegrarLojasMFEPinpad As New ControleIntegrarLojasMFePOS(stringConexao)
                    Dim listCIntegrarLojasMFEPinpad = cIntegrarLojasMFEPinpad.BuscarTodos()

                    cIntegrarLojasMFEPinpad.Deletar(String.Empty)

                    Try
                        stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
                        cIntegrarLojasMFEPinpad = New ControleIntegrarLojasMFePOS(stringConexao)
                        cIntegrarLojasMFEPinpad.CopiarToLocal()
                    Catch ex As Exception
                        retornarBackupBaseLocal(New ControleIntegrarLojasMFePOS(StringConexaoFactory.GetDefaultStringConnectionLocal), listCIntegrarLojasMFEPinpad)
                    End Try


                    stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)
                    Dim cCartaoAdministradora As New ControleCartaoAdministradora(stringConexao)
                    Dim listCrt = cCartaoAdministradora.BuscarTodos()

                    cCartaoAdministradora.Deletar(String.Empty)

                    Try
                        stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
                        cCartaoAdministradora = New ControleCartaoAdministradora(stringConexao)
                        cCartaoAdministradora.CopiarToLocal()
                    Catch ex As Exception
                        retornarBackupBaseLocal(New ControleCartaoAdministradora(StringConexaoFactory.GetDefaultStringConnectionLocal), listCrt)
                    End Try

                    Dim listaClientesTipoBackupLocal = ControleFactory(Of ClienteTipo).GetLocal.BuscarTodos()

                    ControleFactory(Of ClienteTipo).GetLocal.Deletar(Nothing)

                    Try

                        ControleFactory(Of ClienteTipo).GetServer.CopiarToLocal()

                    Catch ex As Exception
                        ' This restore goes through the factory's local control rather than a new
                        ' control on the default local connection.
                        retornarBackupBaseLocal(ControleFactory(Of ClienteTipo).GetLocal, listaClientesTipoBackupLocal)
                    End Try

                    ' Version 71 or higher also refreshes print sectors, filtered to rows with no
                    ' origin store or the current store. This table has no snapshot, so a failed
                    ' copy reaches the outer Catch with the table already emptied.
                    If Not MireriaConfig.VersaoBanco < 71 Then
                        ControleFactory(Of MercadoriaSetorImpressao).GetLocal.Deletar(Nothing)
                        ControleFactory(Of MercadoriaSetorImpressao).GetServer.CopiarToLocal($"loja_origem IS NULL OR loja_origem='' OR loja_origem='{EscaparValorSql(Sessao.VendedorLogado.Loja)}'")
                    End If
                End If

                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Integrar Lojas, Cartoes de Créditos e Formas de Pagamento não atualizados")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try

        End Function

        ''' <summary>
        ''' Delete-then-copy of indicator rows, copying every server row.
        ''' </summary>
        Public Function AtualizarIndicadores() As Boolean Implements IAtualizacao.AtualizarIndicadores
            Try
                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)

                Dim controle As New ControleIndicador(stringConexao)
                controle.Deletar(String.Empty)

                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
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
        ''' Delete-then-copy of the PostoBico rows, copying every server row.
        ''' </summary>
        Public Function AtualizarPostoBicos() As Boolean Implements IAtualizacao.AtualizarPostoBicos
            Try
                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)

                Dim controle As New ControlePostoBico(stringConexao)
                controle.Deletar(String.Empty)

                stringConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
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
        ''' Maps one salesperson to a bar user, using the salesperson ID as both Codigo and ID and
        ''' storing HabilitarGarcom as 1 or 0. It uses the Shared controleMesaUsuario, so
        ''' RemoverUsuarios must have assigned that field first.
        ''' </summary>
        Private Shared Sub InserirUsuario(vendedor As Vendedor)
            Dim connectionStringMySql = StringConexaoFactory.GetDefaultStringConnectionMySql()
            Dim mesaUsuario As New MesaUsuario()
            mesaUsuario.Codigo = vendedor.ID
            mesaUsuario.ID = vendedor.ID
            mesaUsuario.Nome = vendedor.Nome
            mesaUsuario.Senha = vendedor.Senha
            mesaUsuario.TipoViaImpressao = vendedor.Restaurante_TipoViaImpressao
            mesaUsuario.HabilitarGarcom = If(vendedor.HabilitarGarcom, 1, 0)
            controleMesaUsuario.Inserir(mesaUsuario, False)
        End Sub

        ''' <summary>
        ''' Shared between all instances and assigned only by RemoverUsuarios.
        ''' </summary>
        Private Shared controleMesaUsuario As ControleMesaUsuario

        ''' <summary>
        ''' Creates the shared MySQL user control and empties the user table, so the inserts that
        ''' follow rebuild it from scratch.
        ''' </summary>
        Private Shared Sub RemoverUsuarios()
            controleMesaUsuario = New ControleMesaUsuario(StringConexaoFactory.GetDefaultStringConnectionMySql())
            controleMesaUsuario.Deletar(String.Empty)
        End Sub

        ''' <summary>
        ''' Runs only when the bar database type is MySql. The filter skips salespeople whose
        ''' password is empty, and because Visual Basic string comparison treats Nothing as equal to
        ''' String.Empty, Nothing passwords are skipped too. ToList materialises the filtered list
        ''' before the inserts start.
        ''' </summary>
        Private Sub AtualizarUsuarioMesa(lista As List(Of Vendedor))
            If Not (MireriaConfig.BAR_TipoBanco = Enuns.TipoServidor.MySql) Then Return

            RemoverUsuarios()
            For Each vendedor In lista.Where(Function(f) f.Senha <> String.Empty).ToList()
                InserirUsuario(vendedor)
            Next
        End Sub

        ''' <summary>
        ''' Copies through the cached bar control, passing the MySQL connection string as the Copiar
        ''' argument.
        ''' </summary>
        Private Sub CopiarMesaMercadoria()
            GetControleMesaMercadoria.Copiar(StringConexaoFactory.GetDefaultStringConnectionMySql())
        End Sub

        ''' <summary>
        ''' Projects product rows into a 15-column table shaped for the bar, keeping only rows whose
        ''' SM_NaoEnviarPalm is 0. DBNull values take the given defaults, Boolean flags become 1 or
        ''' 0, and Grupo is upper-cased. Rows.Add is positional, so the value order must match the
        ''' column order declared above. Any error is logged and rethrown.
        ''' </summary>
        Private Function GetMesaMercadoriaDataTableFromMercadorias(mListaMercadorias As DataTable) As DataTable
            Dim dt As New DataTable()

            Try
                dt.Columns.Add("id", GetType(Integer))
                dt.Columns.Add("descricao", GetType(String))
                dt.Columns.Add("grupo", GetType(String))
                dt.Columns.Add("preco", GetType(Decimal))
                dt.Columns.Add("preco_promocao", GetType(Decimal))
                dt.Columns.Add("referencia", GetType(String))
                dt.Columns.Add("temAcompanhamento", GetType(Integer))
                dt.Columns.Add("ViaBar", GetType(Integer))
                dt.Columns.Add("ViaCozinha", GetType(Integer))
                dt.Columns.Add("naoCobrarTaxaServico", GetType(Integer))
                dt.Columns.Add("naovender", GetType(Integer))
                dt.Columns.Add("quantidadeAcompanhamento", GetType(Integer))
                dt.Columns.Add("IDRestauranteSetor", GetType(Long))
                dt.Columns.Add("Restaurante_Pizza", GetType(Integer))
                dt.Columns.Add("Restaurante_TipoCalculo", GetType(Integer))


                ' Example: a row with SM_NaoEnviarPalm 0, Grupo 'bebidas', ViaBar True and
                ' PromocaoPreco DBNull becomes a row with grupo 'BEBIDAS', ViaBar 1 and
                ' preco_promocao 0.
                For indice = 0 To mListaMercadorias.Rows.Count - 1
                    Dim row = mListaMercadorias.Rows(indice)
                    If row("SM_NaoEnviarPalm") = 0 Then
                        dt.Rows.Add(
                            TratarDBNull(row("ID"), 0),
                            TratarDBNull(row("Descricao"), String.Empty),
                            TratarDBNull(row("Grupo"), String.Empty).ToString.ToUpper,
                            TratarDBNull(row("PrecoVenda"), 0),
                            TratarDBNull(row("PromocaoPreco"), 0),
                            TratarDBNull(row("Referencia"), 0),
                            IIf(TratarDBNull(row("TemAcompanhamento"), False), 1, 0),
                            IIf(TratarDBNull(row("ViaBar"), False), 1, 0),
                            IIf(TratarDBNull(row("ViaCozinha"), False), 1, 0),
                            IIf(TratarDBNull(row("NaoCobrarTaxaServico"), False), 1, 0),
                            IIf(TratarDBNull(row("NaoVender"), False), 1, 0),
                            TratarDBNull(row("QuantidadeAcompanhamentos"), 0),
                            TratarDBNull(row("IDRestauranteSetor"), 0),
                            IIf(TratarDBNull(row("Restaurante_Pizza"), False), 1, 0),
                            IIf(TratarDBNull(row("Restaurante_TipoCalculo"), False), 1, 0))
                    End If
                Next
            Catch ex As Exception
                LogException.Main(ex, "", True)
                Throw
            End Try

            Return dt
        End Function

        ''' <summary>
        ''' Returns valorPadrao only for DBNull; Nothing and every other value are returned
        ''' unchanged.
        ''' </summary>
        Private Function TratarDBNull(campo As Object, valorPadrao As Object) As Object
            If IsDBNull(campo) Then Return valorPadrao
            Return campo
        End Function


        ''' <summary>
        ''' Does nothing unless the mobility service is on. Otherwise it rebuilds the shared
        ''' controleMesaMercadoria on MySQL and issues one delete per product, filtered by ID.
        ''' </summary>
        Private Shared Sub RemoverMesaMercadorias(mListaMercadorias As List(Of Mercadoria))

            If Not MireriaConfig.Mobilidade_AtivarServico Then Return

            Dim connectionStringMySql = StringConexaoFactory.GetDefaultStringConnectionMySql()
            controleMesaMercadoria = New ControleMesaMercadoria(connectionStringMySql)

            For Each mMercadoria In mListaMercadorias
                controleMesaMercadoria.Deletar($"ID={mMercadoria.ID}")
            Next
        End Sub

        ''' <summary>
        ''' When the mobility service is off, the method returns True without logging anything.
        ''' Otherwise it reads every salesperson from Retaguarda and rebuilds the bar user table.
        ''' </summary>
        Public Function AtualizarUsuarios() As Boolean Implements IAtualizacao.AtualizarUsuarios
            Try
                If MireriaConfig.Mobilidade_AtivarServico Then
                    Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)

                    Dim controle As New ControleVendedor(stringConexao)
                    Dim lista = controle.BuscarTodos()
                    ' AtualizarUsuarioMesa returns early unless the bar database is MySql, but the
                    ' success line is logged either way.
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
        ''' Passes the default Date, which skips the change check in the overload and forces a full
        ''' refresh.
        ''' </summary>
        Public Function AtualizarPromocoes() As Boolean Implements IAtualizacao.AtualizarPromocoes
            Return AtualizarPromocoes(New Date)
        End Function

        ''' <summary>
        ''' Filled with the local promotions just before they are replaced, but only on a dated call
        ''' that finds a change; in every other case it keeps its previous contents.
        ''' </summary>
        Public Property ListaPromocoesAnteriores As New List(Of MercadoriaPromocao) Implements IAtualizacao.ListaPromocoesAnteriores

        ''' <summary>
        ''' A dated call first checks whether any server promotion has Lancamento_DataHora at or
        ''' after Promocoes_DataHoraUltimaAtualizacao. If none does, it returns True without
        ''' changes; the date argument itself is only compared with the default. After copying, the
        ''' last-update stamp is taken from the remote connection's clock.
        ''' </summary>
        Public Function AtualizarPromocoes(dataAtualizacao As Date) As Boolean Implements IAtualizacao.AtualizarPromocoes
            Try
                Dim driverHorasServidor = New Driver.Driver(Of Mercadoria)(StringConexaoFactory.GetDefaultStringConnectionRemoto())
                Dim temPromocaoAtualizada As Boolean = True
                ' Example: a last update at 10:00 and one server promotion launched at 10:05 set
                ' temPromocaoAtualizada to True. If every launch is before 10:00, nothing is
                ' deleted.
                If dataAtualizacao <> New Date Then
                    Dim promocoes = _
                            ControleFactory(Of MercadoriaPromocao).GetServer.BuscarTodos
                    temPromocaoAtualizada =
                        promocoes.Where(
                            Function(e) e.Lancamento_DataHora >= MireriaConfig.Promocoes_DataHoraUltimaAtualizacao).Count() > 0

                    If temPromocaoAtualizada Then ListaPromocoesAnteriores = ControleFactory(Of MercadoriaPromocao).GetLocal.BuscarTodos()
                End If
                If Not temPromocaoAtualizada Then Return True

                Dim stringConexao As String =
                    StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)

                Dim controle As New ControleMercadoriaPromocao(stringConexao)
                controle.Deletar(String.Empty)

                stringConexao = StringConexaoFactory.GetStringConexao(
                                                MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
                controle = New ControleMercadoriaPromocao(stringConexao)
                ' GetCriterioPromocaoByVersaoBanco filters the copy: every row below version 65,
                ' and only active rows from 65.
                controle.CopiarToLocal(GetCriterioPromocaoByVersaoBanco(MireriaConfig.VersaoBanco))

                ' From version 65, the per-store promotion table is also wiped and copied without
                ' a filter.
                If MireriaConfig.VersaoBanco >= 65 Then
                    stringConexao = StringConexaoFactory.GetStringConexao(
                                    MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)
                    Dim controleMercadoriaPromocaoLoja As New ControleMercadoriaPromocaoLoja(stringConexao)
                    controleMercadoriaPromocaoLoja.Deletar(String.Empty)


                    stringConexao = StringConexaoFactory.GetStringConexao(
                                                   MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
                    controleMercadoriaPromocaoLoja = New ControleMercadoriaPromocaoLoja(stringConexao)
                    controleMercadoriaPromocaoLoja.CopiarToLocal()
                End If


                ' The stamp is set only after every copy succeeds. An exception leaves the
                ' previous stamp, so the next dated call checks again.
                MireriaConfig.Promocoes_DataHoraUltimaAtualizacao = driverHorasServidor.GetDateTime()

                LogAtualizacao.Add("Promoções Atualizado")

                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Promoções não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Unlike the other methods, this updates the existing local configuration in place. An
        ''' empty local table gets a plain copy. Otherwise the first server row overwrites the first
        ''' local row but keeps the local ID and VersaoBancoCache. With no server row, the local row
        ''' is left as is. On failure the function returns the default False.
        ''' </summary>
        Public Function AtualizarConfiguracaoGeral() As Boolean Implements IAtualizacao.AtualizarConfiguracaoGeral
            Try

                Dim strConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)
                Dim ctConfiguracaoGeral = New ControleConfiguracaoGeral(strConexao)
                Dim cfgGeralBackup = ctConfiguracaoGeral.BuscarTodos()


                strConexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Retaguarda)
                Dim controle = New ControleConfiguracaoGeral(strConexao)
                If cfgGeralBackup.Count = 0 Then
                    controle.CopiarToLocal()
                Else
                    Dim configuracaoLocal = cfgGeralBackup.FirstOrDefault
                    Dim configuracaoServidor = controle.BuscarTodos().FirstOrDefault
                    If configuracaoServidor IsNot Nothing Then
                        Dim versaoBancoCache = configuracaoLocal.VersaoBancoCache
                        Dim idLocal = configuracaoLocal.ID
                        ' This reassigns the variable to the server object, so the local ID and
                        ' cache values are written onto that object, which is then saved through
                        ' the local control.
                        configuracaoLocal = configuracaoServidor
                        configuracaoLocal.ID = idLocal
                        configuracaoLocal.VersaoBancoCache = versaoBancoCache
                        ctConfiguracaoGeral.Atualizar(configuracaoLocal)
                    End If
                End If
                cfgGeralBackup = Nothing
                LogAtualizacao.Add("Configuração Geral atualizada")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Configuração Geral não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try
        End Function


        ''' <summary>
        ''' Empties the local company contact table over the Vendas connection.
        ''' AtualizarOutrosCadastros calls it just before copying contacts from Retaguarda.
        ''' </summary>
        Private Sub DeletarItensEmpresaContatos()
            Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Vendas)

            Dim controleEmpresaContato = New ControleEmpresaContato(stringConexao)
            controleEmpresaContato.Deletar(String.Empty)
        End Sub

        ''' <summary>
        ''' Builds the promotion where clause: below version 65 the always-true '0 = 0' copies every
        ''' row, and from 65 only rows with Ativa different from zero are copied.
        ''' </summary>
        Private Function GetCriterioPromocaoByVersaoBanco(versaoBancoRetaguarda As Integer) As String
            If versaoBancoRetaguarda < 65 Then
                Return "0 = 0"
            Else
                Return "Ativa<>0"
            End If
        End Function

        ''' <summary>
        ''' Reinserts a snapshot row by row through a late-bound Inserir on whatever control is
        ''' passed. It is used after a failed server copy to refill a table that was emptied
        ''' beforehand.
        ''' </summary>
        Private Sub retornarBackupBaseLocal(mControle As Object, mLista As IEnumerable(Of ModeloBase))
            mLista.ToList.ForEach(Sub(t) mControle.Inserir(t))
        End Sub

        ''' <summary>
        ''' Doubles each single quote so the value can sit inside a quoted SQL literal, as in the
        ''' where clauses built above.
        ''' </summary>
        Private Shared Function EscaparValorSql(valor As String) As String
            Return Replace(valor, "'", "''")
        End Function

    End Class

End Namespace
