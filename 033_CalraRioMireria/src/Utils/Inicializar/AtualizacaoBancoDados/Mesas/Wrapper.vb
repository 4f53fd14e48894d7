' Brings the mesas database schema forward one numbered step at a time, for servers other than
' MySql. AtualizarBanco first checks that mesaconfig has a row, then walks steps 12 through 32 in
' order. Each step adds columns, tables, a view or a resource script through the private helpers,
' then records its number with AtualizarVersaoBanco (step 15 through ExecuteMigration), so the
' next step compares against the number just written. Two version values steer this:
' MireriaConfig.BAR_VersaoBancoMesas picks which steps run, while the helpers re-read VersaoBanco
' from mesaconfig through GetVersaoBanco and skip work when that stored number is higher. A helper
' failure returns False at once and leaves the version at the last finished step, so the next call
' resumes there; the final number goes to SQLCreator.VersaoBancoRestaurante.
Imports System.ComponentModel
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.My.Resources

Namespace Utils.Inicializar.AtualizacaoBancoDados.Mesas
Public Class Wrapper
#Region "-- Enums --"
    ''' <summary>
    ''' Each member's Description is the MySQL column definition pasted verbatim after the column
    ''' name by CriarCampo, AlterarCampo and CriarTabela. For example, TBOOLEAN yields "ALTER TABLE
    ''' mesa ADD CatracaBloqueada tinyint(1) DEFAULT '0'".
    ''' </summary>
    Enum MySqlFieldType
        <Description("int(11) DEFAULT '0'")> TINTEGER
        <Description("varchar(20) DEFAULT NULL")> TTEXT20
        <Description("varchar(30) DEFAULT NULL")> TTEXT30
        <Description("varchar(50) DEFAULT NULL")> TTEXT50
        <Description("varchar(255) DEFAULT NULL")> TTEXT
        <Description("tinyint(1) DEFAULT '0'")> TBOOLEAN
        <Description("double DEFAULT '0'")> TDOUBLE
        <Description("TEXT DEFAULT NULL")> TMEMORANDO
        <Description("datetime DEFAULT NULL")> TDATE
        <Description("timestamp NULL DEFAULT CURRENT_TIMESTAMP")> TDATE_DEFAULT_TIMESTAMP
    End Enum
#End Region

    ''' <summary>
    ''' For a MySql server no column is touched, and the update counts as done; the version gate
    ''' takes the version stored in mesaconfig.
    ''' </summary>
    Public Shared Function AtualizarBanco() As Boolean
        ' On this branch AtualizarVersaoBanco returns True before writing anything, so the call
        ' with 12 leaves both mesaconfig and MireriaConfig as they were.
        If MireriaConfig.BAR_TipoBanco = TipoServidor.MySql Then
            'caso seja restaurante retorna true
            AtualizarVersaoBanco(12)
            SQLCreator.VersaoBancoRestaurante = GetVersaoBanco()
            Return True
        End If

        ' TestarConexao is True only when mesaconfig can be read and holds a row. An unreachable
        ' server, a missing table or an empty table all fall to the Else and return False without
        ' touching the schema. AtualizarVersaoBanco also needs that row to record progress.
        If TestarConexao() Then
            ' Every step follows one pattern: compare the in-memory version with the step number,
            ' add what is missing, then call AtualizarVersaoBanco, which also raises
            ' MireriaConfig.BAR_VersaoBancoMesas so the next comparison sees the new number.
            ' Example: with 20 in memory, steps 12 to 20 are skipped and steps 21 onward run in
            ' order.
            Dim mVersao As Integer = 12
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then

                ' A False from any CriarCampo returns before AtualizarVersaoBanco runs, so the
                ' version stays at the previous step and the whole step is retried on the next
                ' call. Columns added on the earlier attempt then pass the existence check and
                ' cost no SQL.
                If Not CriarCampo("tb_usuarios", "HabilitarGarcom", MySqlFieldType.TBOOLEAN, mVersao) Then Return False
                If Not CriarCampo("tb_mercadorias", "PerguntarAdicional", MySqlFieldType.TBOOLEAN, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 13
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("mesaadiantamentos", "CartaoViaCliente", MySqlFieldType.TMEMORANDO, mVersao) Then Return False
                If Not CriarCampo("mesaadiantamentos", "CartaoViaEstabelecimento", MySqlFieldType.TMEMORANDO, mVersao) Then Return False
                If Not CriarCampo("mesaadiantamentos", "Impresso", MySqlFieldType.TBOOLEAN, mVersao) Then Return False

                If Not CriarCampo("mesaadiantamentos", "tpCred", MySqlFieldType.TTEXT, mVersao) Then Return False
                If Not CriarCampo("mesaadiantamentos", "Bandeira", MySqlFieldType.TTEXT, mVersao) Then Return False

                'Recriar a view
                Dim VIEW_caixa_mesa_pagamento As String = $"select `mesas`.`mesaadiantamentos`.`ID` AS `ID`,`mesas`.`mesaadiantamentos`.`IDMesa` AS `PedidoID`,`mesas`.`mesaadiantamentos`.`Descricao` AS `Descricao`,`mesas`.`mesaadiantamentos`.`ValorPago` AS `ValorPago`,`mesas`.`mesaadiantamentos`.`ValorDigitado` AS `ValorDigitado`,`mesas`.`mesaadiantamentos`.`NumeroDocumento` AS `NumeroDocumento`,`mesas`.`mesaadiantamentos`.`Prazo` AS `Prazo`,`mesas`.`mesaadiantamentos`.`Vencimento` AS `Vencimento`,`mesas`.`mesaadiantamentos`.`NomeCartao` AS `NomeCartao`,`mesas`.`mesaadiantamentos`.`NumeroParcelas` AS `NumeroParcelas`,`mesas`.`mesaadiantamentos`.`CacheEnviado` AS `CacheEnviado`,`mesas`.`mesaadiantamentos`.`ChaveSMobile` AS `ChaveSMobile`,`mesas`.`mesaadiantamentos`.`TpIntegra` AS `TpIntegra`,`mesas`.`mesaadiantamentos`.`Rede` AS `Rede`,`mesas`.`mesaadiantamentos`.`ClienteNome` AS `ClienteNome`,`mesas`.`mesaadiantamentos`.`Cancelado` AS `Cancelado`,`mesas`.`mesaadiantamentos`.`PDV_TEF` AS `PDV_TEF`,`mesas`.`mesaadiantamentos`.`PDV_POS` AS `PDV_POS`,`mesas`.`mesaadiantamentos`.`CacheID` AS `CacheID`,`mesas`.`mesaadiantamentos`.`CartaoViaCliente` AS `CartaoViaCliente`,`mesas`.`mesaadiantamentos`.`CartaoViaEstabelecimento` AS `CartaoViaEstabelecimento`,`mesas`.`mesaadiantamentos`.`Impresso` AS `Impresso`,`mesas`.`mesaadiantamentos`.`tpCred` AS `tpCred`,`mesas`.`mesaadiantamentos`.`Bandeira` AS `Bandeira` from `mesas`.`mesaadiantamentos`"

                ' The view's column list names the five columns added just above, so the view must
                ' be rebuilt after them. CREATE OR REPLACE in AtuaizarView lets a rerun of step 13
                ' redefine it. The query names the `mesas` schema directly.
                AtuaizarView(mVersao, "a_caixa_mesa_pagamentos", VIEW_caixa_mesa_pagamento)

                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 14
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("mesa", "TipoPrecoVenda", MySqlFieldType.TTEXT, mVersao) Then Return False
                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 15
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then

                If Not CriarCampo("mesaconfig", "ImpressaoSetores", MySqlFieldType.TMEMORANDO, mVersao) Then Return False
                If Not CriarCampo("mesaconfig", "ImpressaoConfig", MySqlFieldType.TMEMORANDO, mVersao) Then Return False

                ' Step 15 ends with ExecuteMigration instead of AtualizarVersaoBanco. It runs the
                ' resource script migration_mesa_v15 and advances the version only if that script
                ' runs without error. A missing or empty resource returns False and stops the
                ' update here.
                If Not ExecuteMigration(mVersao) Then Return False
            End If

            mVersao = 16
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("A_CAIXA_DELIVERY", "Observacao", MySqlFieldType.TTEXT, mVersao) Then Return False
                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 17
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("A_CAIXA_DELIVERY", "PendenteFinalizacaoPortal", MySqlFieldType.TBOOLEAN, mVersao) Then Return False
                If Not CriarCampo("A_CAIXA_DELIVERY", "EmbalagemTaxa", MySqlFieldType.TDOUBLE, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 18
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("A_CAIXA_DELIVERY_ITENS", "VariacaoGrade", MySqlFieldType.TBOOLEAN, mVersao) Then Return False
                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 19
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("mesa", "CatracaBloqueada", MySqlFieldType.TBOOLEAN, mVersao) Then Return False

                If Not CriarCampo("A_CAIXA_DELIVERY", "EntregaPequenaTaxa", MySqlFieldType.TDOUBLE, mVersao) Then Return False
                If Not CriarCampo("A_CAIXA_DELIVERY", "TaxaExtra", MySqlFieldType.TDOUBLE, mVersao) Then Return False
                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 20
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("A_CAIXA_DELIVERY", "PedeaiLeveAi", MySqlFieldType.TBOOLEAN, mVersao) Then Return False

                ' Step 17 already adds EmbalagemTaxa, so on a database that went through step 17,
                ' VerificaSeCampoExiste finds the column and this call returns True without
                ' issuing SQL.
                If Not CriarCampo("A_CAIXA_DELIVERY", "EmbalagemTaxa", MySqlFieldType.TDOUBLE, mVersao) Then Return False

                If Not CriarCampo("A_CAIXA_DELIVERY_SUBITENS", "CodigoExibicao", MySqlFieldType.TTEXT, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 21
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("A_CAIXA_DELIVERY", "PedidoUsuarioId", MySqlFieldType.TTEXT, mVersao) Then Return False
                If Not CriarCampo("A_CAIXA_DELIVERY", "PedidoUsuarioTipo", MySqlFieldType.TINTEGER, mVersao) Then Return False
                If Not CriarCampo("A_CAIXA_DELIVERY", "DataHoraEntregaAgendamentoInicial", MySqlFieldType.TDATE, mVersao) Then Return False
                If Not CriarCampo("A_CAIXA_DELIVERY", "DataHoraEntregaAgendamentoFinal", MySqlFieldType.TDATE, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 22
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("A_CAIXA_DELIVERY", "SoftDeliveryID", MySqlFieldType.TTEXT, mVersao) Then Return False
                If Not CriarCampo("A_CAIXA_DELIVERY", "SoftDeliveryStatus", MySqlFieldType.TTEXT, mVersao) Then Return False
                If Not CriarCampo("A_CAIXA_DELIVERY", "SoftDeliveryStatusDescription", MySqlFieldType.TTEXT, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 23
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("mesaitemacomp", "Preco", MySqlFieldType.TDOUBLE, mVersao) Then Return False
                If Not CriarCampo("mesaitemacomp", "ComboItemId", MySqlFieldType.TDOUBLE, mVersao) Then Return False
                If Not CriarCampo("mesaitem", "tipo_faturamento", MySqlFieldType.TINTEGER, mVersao) Then Return False
                If Not CriarCampo("a_caixa_delivery_subitens", "ComboItemId", MySqlFieldType.TDOUBLE, mVersao) Then Return False
                If Not CriarCampo("a_caixa_delivery_subitens", "Adicional", MySqlFieldType.TBOOLEAN, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 24
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("mesaitem", "DataHoraImpressao", MySqlFieldType.TDATE, mVersao) Then Return False
                If Not CriarCampo("mesa", "obs_pedido", MySqlFieldType.TTEXT, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 25
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("a_caixa_delivery", "CodigoColeta", MySqlFieldType.TTEXT, mVersao) Then Return False
                If Not CriarCampo("a_caixa_delivery_itens", "IsCodigoBalanca", MySqlFieldType.TBOOLEAN, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            'KDS e Self OrderKiosk
            mVersao = 26
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("mesa", "pedido_origem", MySqlFieldType.TTEXT20, mVersao) Then Return False
                If Not CriarCampo("mesa", "pedido_confirmado", MySqlFieldType.TBOOLEAN, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 27
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("mesaitem", "lancamento_guid", MySqlFieldType.TTEXT50, mVersao) Then Return False
                If Not CriarCampo("mesaitem", "lancamento_origem", MySqlFieldType.TTEXT30, mVersao) Then Return False
                If Not CriarCampo("mesaitem", "lancamento_confirmado", MySqlFieldType.TBOOLEAN, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 28
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("a_caixa_delivery", "CancelamentoStatus", MySqlFieldType.TINTEGER, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            'KDS e Self OrderKiosk / parte 02
            mVersao = 29
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("mesaitem", "pedido_prioridade", MySqlFieldType.TINTEGER, mVersao) Then Return False
                If Not CriarCampo("mesaitem", "datahora_preparo", MySqlFieldType.TDATE, mVersao) Then Return False
                If Not CriarCampo("mesaitem", "datahora_pronto", MySqlFieldType.TDATE, mVersao) Then Return False
                If Not CriarCampo("mesaitem", "datahora_entregue", MySqlFieldType.TDATE, mVersao) Then Return False
                If Not CriarCampo("mesaitem", "pedido_item_status", MySqlFieldType.TTEXT50, mVersao) Then Return False
                If Not CriarCampo("mesaitem", "pedido_datahora_cancelamento_cozinha", MySqlFieldType.TDATE, mVersao) Then Return False
                If Not CriarCampo("mesaitem", "pedido_usuario_cancelamento_cozinha", MySqlFieldType.TTEXT50, mVersao) Then Return False
                If Not CriarCampo("mesaitem", "pedido_cancelamento_cozinha", MySqlFieldType.TBOOLEAN, mVersao) Then Return False
                If Not CriarCampo("mesaitem", "pedido_sequencia", MySqlFieldType.TINTEGER, mVersao) Then Return False

                If Not CriarCampo("mesaconfig", "pedido_sequencia_ultimo_numero", MySqlFieldType.TINTEGER, mVersao) Then Return False
                If Not CriarCampo("mesaconfig", "pedido_sequencia_data", MySqlFieldType.TDATE, mVersao) Then Return False
                If Not CriarCampo("mesaconfig", "pedido_sequencia_em_execucao", MySqlFieldType.TINTEGER, mVersao) Then Return False

                If Not CriarCampo("a_caixa_delivery", "pedido_sequencia", MySqlFieldType.TINTEGER, mVersao) Then Return False
                If Not CriarCampo("a_caixa_delivery", "pedido_prioridade", MySqlFieldType.TINTEGER, mVersao) Then Return False

                If Not CriarCampo("a_caixa_delivery_itens", "pedido_status", MySqlFieldType.TTEXT50, mVersao) Then Return False
                If Not CriarCampo("a_caixa_delivery_itens", "pedido_cancelamento_cozinha", MySqlFieldType.TINTEGER, mVersao) Then Return False
                If Not CriarCampo("a_caixa_delivery_itens", "pedido_datahora_cancelamento_cozinha", MySqlFieldType.TDATE, mVersao) Then Return False
                If Not CriarCampo("a_caixa_delivery_itens", "pedido_usuario_cancelamento_cozinha", MySqlFieldType.TTEXT50, mVersao) Then Return False
                If Not CriarCampo("a_caixa_delivery_itens", "pedido_datahora_preparo", MySqlFieldType.TDATE, mVersao) Then Return False
                If Not CriarCampo("a_caixa_delivery_itens", "pedido_datahora_pronto", MySqlFieldType.TDATE, mVersao) Then Return False
                If Not CriarCampo("a_caixa_delivery_itens", "pedido_datahora_entregue", MySqlFieldType.TDATE, mVersao) Then Return False

                ' The two KDS tables are created after step 29's column additions, with kds_pedido
                ' before kds_pedido_item. If either fails, the update stops before the version is
                ' recorded.
                If Not CriacaoDaTabela_kds_pedido(mVersao) Then Return False
                If Not CriacaoDaTabela_kds_pedido_item(mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            ' Runs on every call while the in-memory version is exactly 29, including when step 29
            ' has just recorded itself in this same call. mVersao is still 29 here, so
            ' RemoverCampo's stored-version gate lets the drops through only while mesaconfig
            ' holds 29 or less. Their results are not checked, so a failed drop does not stop step
            ' 30. Once step 30 records 30, this block no longer runs.
            If MireriaConfig.BAR_VersaoBancoMesas = 29 Then
                RemoverCampo("mesaconfig", "exibir_servico_opcional", mVersao)
                RemoverCampo("mesaconfig", "solicitar_senha_tranferencia_itens", mVersao)
                RemoverCampo("mesaconfig", "solicitar_senha_cancelar_delivery", mVersao)
                RemoverCampo("mesaconfig", "solicitar_senha_remover_taxa_servico", mVersao)
                RemoverCampo("mesaconfig", "solicitar_senha_juntar_mesa", mVersao)
                RemoverCampo("mesaconfig", "solicitar_senha_cancelar_item", mVersao)
            End If

            mVersao = 30
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                ' Step 30 adds the CamelCase names of the same six settings whose snake_case
                ' columns the block above drops.
                If Not CriarCampo("mesaconfig", "ExibirServicoOpcional", MySqlFieldType.TBOOLEAN, mVersao) Then Return False
                If Not CriarCampo("mesaconfig", "SolicitarSenhaTransferenciaItens", MySqlFieldType.TBOOLEAN, mVersao) Then Return False
                If Not CriarCampo("mesaconfig", "SolicitarSenhaCancelarDelivery", MySqlFieldType.TBOOLEAN, mVersao) Then Return False
                If Not CriarCampo("mesaconfig", "SolicitarSenhaRemoverTaxaServico", MySqlFieldType.TBOOLEAN, mVersao) Then Return False
                If Not CriarCampo("mesaconfig", "SolicitarSenhaJuntarMesa", MySqlFieldType.TBOOLEAN, mVersao) Then Return False
                If Not CriarCampo("mesaconfig", "SolicitarSenhaCancelarItem", MySqlFieldType.TBOOLEAN, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 31
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("a_caixa_delivery", "category", MySqlFieldType.TTEXT50, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            mVersao = 32
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                If Not CriarCampo("a_caixa_delivery", "DescontoValorPromocao", MySqlFieldType.TDOUBLE, mVersao) Then Return False
                ' Unlike TDATE, this type lets MySQL fill in the current time when an insert
                ' leaves the column out.
                If Not CriarCampo("a_caixa_delivery_itens", "DataHoraRegistro", MySqlFieldType.TDATE_DEFAULT_TIMESTAMP, mVersao) Then Return False
                If Not CriarCampo("a_caixa_delivery_itens", "SemDescontoConvenio", MySqlFieldType.TBOOLEAN, mVersao) Then Return False

                AtualizarVersaoBanco(mVersao)
            End If

            ' AtualizarVersaoBanco's result is never checked, so if its last write did not
            ' persist, MireriaConfig can still be below 32 here. This raises only the in-memory
            ' value to the final step number, while mesaconfig keeps the older one.
            If MireriaConfig.BAR_VersaoBancoMesas < mVersao Then
                MireriaConfig.BAR_VersaoBancoMesas = mVersao
            End If
            ' SQLCreator receives the final in-memory version, whether the steps ran during this
            ' call or were all done before it.
            SQLCreator.VersaoBancoRestaurante = MireriaConfig.BAR_VersaoBancoMesas

            Return True
        Else
            'nao faz nada
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds the kds_pedido_item table for step 29. CriarTabela makes it with an auto-increment
    ''' `id` key, VerificaSeTabelaExiste confirms it is there, then each column is added with the
    ''' same step number. The existence check runs even when the stored-version gate skipped
    ''' creation, so a database whose mesaconfig already holds 30 but lacks the table fails here.
    ''' </summary>
    Private Shared Function CriacaoDaTabela_kds_pedido_item(versaoMigration As Integer) As Boolean
        Dim tabelaNome As String = "kds_pedido_item"

        If Not CriarTabela(tabelaNome, mVersaoBanco:=versaoMigration) Then Return False
        If Not VerificaSeTabelaExiste(tabelaNome) Then Return False

        If Not CriarCampo(tabelaNome, "kds_pedido_id", MySqlFieldType.TINTEGER, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "mercadoria_id", MySqlFieldType.TINTEGER, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "descricao", MySqlFieldType.TTEXT, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "quantidade", MySqlFieldType.TDOUBLE, versaoMigration) Then Return False

        If Not CriarCampo(tabelaNome, "status", MySqlFieldType.TTEXT50, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "atendente", MySqlFieldType.TTEXT50, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "obs_item", MySqlFieldType.TTEXT, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "tempo_para_preparo", MySqlFieldType.TINTEGER, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "data_hora_inicioDoPreparo", MySqlFieldType.TDATE, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "data_hora_pronto", MySqlFieldType.TDATE, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "cancelado", MySqlFieldType.TBOOLEAN, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "cancelado_data_hora", MySqlFieldType.TDATE, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "cancelado_usuario", MySqlFieldType.TTEXT50, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "data_hora_entregue", MySqlFieldType.TDATE, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "data_hora_registro", MySqlFieldType.TDATE, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "cancelado_cozinha", MySqlFieldType.TBOOLEAN, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "kds_pedido_item_id_acomp", MySqlFieldType.TINTEGER, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "kds_pedido_item_id_adicional", MySqlFieldType.TINTEGER, versaoMigration) Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Same sequence as CriacaoDaTabela_kds_pedido_item, for kds_pedido. The only link between the
    ''' two tables in this code is the kds_pedido_id integer column on the item table; no key
    ''' constraint is declared.
    ''' </summary>
    Private Shared Function CriacaoDaTabela_kds_pedido(versaoMigration As Integer) As Boolean
        Dim tabelaNome As String = "kds_pedido"

        If Not CriarTabela(tabelaNome, mVersaoBanco:=versaoMigration) Then Return False
        If Not VerificaSeTabelaExiste(tabelaNome) Then Return False

        If Not CriarCampo(tabelaNome, "comanda_numero", MySqlFieldType.TTEXT30, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "mesa_numero", MySqlFieldType.TINTEGER, versaoMigration) Then Return False

        If Not CriarCampo(tabelaNome, "sequencia", MySqlFieldType.TINTEGER, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "origem", MySqlFieldType.TTEXT50, versaoMigration) Then Return False

        If Not CriarCampo(tabelaNome, "cliente_nome", MySqlFieldType.TTEXT, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "observacao", MySqlFieldType.TTEXT, versaoMigration) Then Return False

        If Not CriarCampo(tabelaNome, "prioridade", MySqlFieldType.TINTEGER, versaoMigration) Then Return False

        If Not CriarCampo(tabelaNome, "data_hora_abertura", MySqlFieldType.TDATE, versaoMigration) Then Return False

        If Not CriarCampo(tabelaNome, "lancamento_guid", MySqlFieldType.TTEXT50, versaoMigration) Then Return False
        If Not CriarCampo(tabelaNome, "chave_prevenda", MySqlFieldType.TTEXT50, versaoMigration) Then Return False

        Return True
    End Function

#Region "-- Metodos com log de erro --"

    ''' <summary>
    ''' Adds one column with "ALTER TABLE t ADD c &lt;type&gt;", taking the type text from
    ''' GetEnumDescription. It returns True when the stored-version gate skips, when the column
    ''' already exists, and after a successful add. Only an exception gives False, and that
    ''' exception is not logged here. Example: ("mesa", "TipoPrecoVenda", TTEXT, 14) sends "ALTER
    ''' TABLE mesa ADD TipoPrecoVenda varchar(255) DEFAULT NULL". Table and column names go into the
    ''' SQL unquoted.
    ''' </summary>
    Private Shared Function CriarCampo(mTabela As String, mNomeCampo As String, mTipoCampo As MySqlFieldType, mVersaoBanco As Integer) As Boolean
        Try
            ' Skips the step only when the VersaoBanco stored in mesaconfig is above this step's
            ' version. Equal still runs. For example, a stored 29 lets step 29 and step 30 add
            ' columns, while a stored 30 skips step 29. The outer steps gate on
            ' MireriaConfig.BAR_VersaoBancoMesas instead, so two separate version sources must
            ' both allow a change.
            If Not GetVersaoBanco() > mVersaoBanco Then

                ' If the SHOW COLUMNS check itself throws, for instance because the table does not
                ' exist, it logs the error and yields False. The ALTER below then fails, and this
                ' method returns False.
                If Not VerificaSeCampoExiste(mTabela, mNomeCampo) Then
                    Dim driver As New Driver(Of MesaConfig)(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Mesas))

                    Dim comm = driver.CreateCommand(TipoLocal.Mesas)
                    comm.CommandText = $"ALTER TABLE {mTabela} ADD {mNomeCampo} {GetEnumDescription(mTipoCampo)}"
                    driver.ExecuteNoQuery(comm)

                    Return True
                Else
                    Return True
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' With no campoPKNome, the table gets a single `id` INT(11) AUTO_INCREMENT primary key, which
    ''' is how both KDS tables are made. With a key name, NOT NULL follows the enum text; for
    ''' example, ("t", "codigo", TTEXT50) gives "CREATE TABLE `t` (`codigo` varchar(50) DEFAULT NULL
    ''' NOT NULL, PRIMARY KEY (`codigo`))". mVersaoBanco defaults to 29 and uses the same
    ''' stored-version gate as CriarCampo.
    ''' </summary>
    Private Shared Function CriarTabela(tabelaNome As String, Optional campoPKNome As String = "", Optional campoPkTipo As MySqlFieldType = MySqlFieldType.TINTEGER, Optional mVersaoBanco As Integer = 29) As Boolean
        Try
            If Not GetVersaoBanco() > mVersaoBanco Then

                ' An existing table is left as it is, and its columns are not compared, so a table
                ' created earlier with a different key is accepted.
                If Not VerificaSeTabelaExiste(tabelaNome) Then
                    Dim driver As New Driver(Of MesaConfig)(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Mesas))

                    Dim comm = driver.CreateCommand(TipoLocal.Mesas)
                    If String.IsNullOrEmpty(campoPKNome) Then
                        comm.CommandText = $"CREATE TABLE `{tabelaNome}` (`id` INT(11) NOT NULL AUTO_INCREMENT, PRIMARY KEY (`id`))"
                    Else
                        comm.CommandText = $"CREATE TABLE `{tabelaNome}` (`{campoPKNome}` {GetEnumDescription(campoPkTipo)} NOT NULL, PRIMARY KEY (`{campoPKNome}`))"
                    End If

                    driver.ExecuteNoQuery(comm)

                    Return True
                Else
                    Return True
                End If
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends "ALTER TABLE t ALTER COLUMN c &lt;type&gt;" under the same stored-version gate as
    ''' CriarCampo, but only when VerificaSeCampoExiste reports the column absent. A present column
    ''' goes to the Else and returns True with no SQL. Exceptions give False without logging.
    ''' </summary>
    Private Shared Function AlterarCampo(tabela As String, nomeCampo As String, tipoCampo As MySqlFieldType, versaoBanco As Integer) As Boolean
        Try
            If Not GetVersaoBanco() > versaoBanco Then

                If Not VerificaSeCampoExiste(tabela, nomeCampo) Then
                    Dim driver As New Driver(Of MesaConfig)(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Mesas))

                    Dim comm = driver.CreateCommand(TipoLocal.Mesas)
                    comm.CommandText = $"ALTER TABLE {tabela} ALTER COLUMN {nomeCampo} {GetEnumDescription(tipoCampo)}"
                    driver.ExecuteNoQuery(comm)

                    Return True
                Else
                    Return True
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Drops a column only when VerificaSeCampoExiste finds it, so repeating the version-29 cleanup
    ''' on later calls costs just the checks once the columns are gone. Any exception from the DROP
    ''' returns False.
    ''' </summary>
    Private Shared Function RemoverCampo(mTabela As String, mNomeCampo As String, mVersaoBanco As Integer) As Boolean
        Try
            If Not GetVersaoBanco() > mVersaoBanco Then

                If VerificaSeCampoExiste(mTabela, mNomeCampo) Then
                    Dim driver As New Driver(Of MesaConfig)(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Mesas))

                    Dim comm = driver.CreateCommand(TipoLocal.Mesas)
                    comm.CommandText = $"ALTER TABLE {mTabela} DROP COLUMN {mNomeCampo}"
                    driver.ExecuteNoQuery(comm)

                    Return True
                Else
                    Return True
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike the column helpers, this is gated on the in-memory MireriaConfig version rather than
    ''' mesaconfig. The script is looked up by name in the project resources (version 15 reads
    ''' "migration_mesa_v15") and sent whole as one command through ExecuteSql. The version is
    ''' recorded only after that succeeds, and a step already passed returns True without reading
    ''' the resource.
    ''' </summary>
    Private Shared Function ExecuteMigration(mVersaoMigration As Integer) As Boolean
        Try
            If MireriaConfig.BAR_VersaoBancoMesas < mVersaoMigration Then
                Dim mSql As String = Resources.ResourceManager.GetString($"migration_mesa_v{mVersaoMigration}")
                If String.IsNullOrEmpty(mSql) Then Return False

                If ExecuteSql(mSql) Then
                    AtualizarVersaoBanco(mVersaoMigration)
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens its own driver on the Mesas connection string and runs the text as a non-query. Any
    ''' exception becomes False and is not logged, so the caller learns only that it failed.
    ''' </summary>
    Private Shared Function ExecuteSql(mSql As String) As Boolean
        Try
            Dim driver As New Driver(Of MesaConfig)(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Mesas))

            Dim comm = driver.CreateCommand(TipoLocal.Mesas)
            comm.CommandText = mSql
            driver.ExecuteNoQuery(comm)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses the stored-version gate, so a mesaconfig value above versaobanco skips the statement.
    ''' CREATE OR REPLACE redefines an existing view of that name instead of raising an error, which
    ''' lets step 13 rerun. Exceptions return False.
    ''' </summary>
    Private Shared Function AtuaizarView(versaobanco As Integer, viewname As String, viewquery As String) As Boolean
        Try
            If Not GetVersaoBanco() > versaobanco Then
                Dim mDriver As New Driver(Of MesaConfig)(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Mesas))

                Dim mComm = mDriver.CreateCommand(TipoLocal.Mesas)
                mComm.CommandText = $"CREATE OR REPLACE VIEW `{viewname}` AS {viewquery}"
                mDriver.ExecuteNoQuery(mComm)

                Return True
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' SHOW COLUMNS ... LIKE treats the name as a MySQL pattern, so an underscore matches any one
    ''' character. "tpCred" matches only itself, while "obs_pedido" would also match a column such
    ''' as "obsXpedido". On an exception the error is logged, and with no Return in the Catch the
    ''' function yields its default False.
    ''' </summary>
    Private Shared Function VerificaSeCampoExiste(mTabela As String, mNomeCampo As String) As Boolean
        Try
            Dim mDriver As New Driver(Of MesaConfig)(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Mesas))

            Dim mComm = mDriver.CreateCommand(TipoLocal.Mesas)
            Dim mDs = mDriver.GetDataTable($"SHOW COLUMNS FROM `{mTabela}` LIKE '{mNomeCampo}'")

            If mDs.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Function

    ''' <summary>
    ''' Every existing table has at least one column, so a successful SHOW COLUMNS means the table
    ''' exists. A missing table makes MySQL raise an error, which is logged; the Catch has no
    ''' Return, so the function gives False.
    ''' </summary>
    Private Shared Function VerificaSeTabelaExiste(mTabela As String) As Boolean
        Try
            Dim mDriver As New Driver(Of MesaConfig)(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Mesas))

            Dim mComm = mDriver.CreateCommand(TipoLocal.Mesas)
            Dim mDs = mDriver.GetDataTable($"SHOW COLUMNS FROM `{mTabela}`")

            If mDs.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Function

    ''' <summary>
    ''' Re-read by every gated helper call, so within one run it reflects each AtualizarVersaoBanco
    ''' write. Only the first mesaconfig row counts. An empty table or any error gives 0, including
    ''' a VersaoBanco that cannot convert to Integer. Since 0 is never above a step number, every
    ''' gated helper then does its work.
    ''' </summary>
    Private Shared Function GetVersaoBanco() As Integer
        Try
            Dim mDriver As New Driver(Of MesaConfig)(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Mesas))

            Dim mComm = mDriver.CreateCommand(TipoLocal.Mesas)
            Dim mDs = mDriver.GetDataTable("SELECT * FROM mesaconfig")

            If mDs.Rows.Count > 0 Then
                Return mDs.Rows(0)("VersaoBanco")
            Else
                Return 0
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' SQLCreator is set before the write, so it holds mVersao even when the write fails.
    ''' MireriaConfig only changes after controle.Atualizar succeeds. Only the first mesaconfig row
    ''' is updated, and an empty table returns False.
    ''' </summary>
    Private Shared Function AtualizarVersaoBanco(mVersao As Integer) As Boolean
        ' This early return is why the MySql branch of AtualizarBanco can pass 12 here without
        ' anything being written.
        If MireriaConfig.BAR_TipoBanco = TipoServidor.MySql Then
            Return True 'caso seja restaurante nao faz nada
        End If

        SQLCreator.VersaoBancoRestaurante = mVersao
        Try
            Dim controle = New ControleMesaConfig(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Mesas))
            Dim lista = controle.BuscarTodos()

            ' BuscarTodos loads every mesaconfig row, but only the first gets the new VersaoBanco;
            ' the rest keep their values.
            If lista.Count > 0 Then
                Dim mPrimeiro = lista.FirstOrDefault()
                mPrimeiro.VersaoBanco = mVersao
                controle.Atualizar(mPrimeiro)
                MireriaConfig.BAR_VersaoBancoMesas = mVersao

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads all of mesaconfig and succeeds only with at least one row. Exceptions are logged and
    ''' give False, which makes AtualizarBanco return False without any schema change.
    ''' </summary>
    Private Shared Function TestarConexao() As Boolean
        Try
            Dim mDriver As New Driver(Of MesaConfig)(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Mesas))

            Dim mComm = mDriver.CreateCommand(TipoLocal.Mesas)
            Dim mDs = mDriver.GetDataTable("SELECT * FROM mesaconfig")

            If mDs.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the enum member's field by name through reflection and returns the text of its first
    ''' DescriptionAttribute; for example, TDOUBLE gives "double DEFAULT '0'". Every MySqlFieldType
    ''' member carries one, so the ToString fallback matters only for a member without it.
    ''' </summary>
    Private Shared Function GetEnumDescription(EnumConstant As System.Enum) As String
        Dim fi As Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        Dim attr() As DescriptionAttribute =
  CType(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
        If attr.Length > 0 Then
            Return attr(0).Description
        Else
            Return EnumConstant.ToString()
        End If
    End Function
End Class
End Namespace
