Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

''' <summary>
''' The MF-e (Ceará) registrations of a store that frmMFECadastroAdquirente edits, in the server's
''' (back office's) tables that the register copies to its local database: the card acquirers
''' (administradoras), the store's request key per acquirer and its POS terminals.
''' </summary>
Public NotInheritable Class MfeCadastroAdquirenteUtils

    Public Shared Function GetAdministradoras() As List(Of CartaoAdministradora)
        Return ControleFactory(Of CartaoAdministradora).GetServer.BuscarTodos().OrderBy(Function(a) a.Administradora).ToList()
    End Function

    ''' <summary>
    ''' One line per acquirer: the store's saved one with its request key, else a new one (ID 0)
    ''' whose key the operator fills in.
    ''' </summary>
    Public Shared Function GetAdquirentes(empresa As Empresa, administradoras As List(Of CartaoAdministradora)) As List(Of IntegrarLojasMFeAdquirente)
        Dim salvos = ControleFactory(Of IntegrarLojasMFeAdquirente).GetServer.BuscarByField("idLoja", empresa.ID)
        Return administradoras.Select(Function(a) If(salvos.FirstOrDefault(Function(s) s.idAdquirente = a.ID),
                                                     New IntegrarLojasMFeAdquirente With {.idLoja = empresa.ID, .idAdquirente = a.ID, .AdquirenteDescricao = a.Administradora, .CNPJAdquirente = a.CNPJ})).ToList()
    End Function

    ''' <summary>The store's POS terminals, also kept in empresa.MfePos.</summary>
    Public Shared Function GetPos(empresa As Empresa) As List(Of IntegrarLojasMFePOS)
        empresa.MfePos = ControleFactory(Of IntegrarLojasMFePOS).GetServer.BuscarByField("idLoja", empresa.ID.ToString)
        Return empresa.MfePos
    End Function

    ''' <summary>
    ''' Saves the store's validator key, its acquirers' request keys and its POS list: POS taken off
    ''' the list are deleted, new ones (ID 0) inserted, the others updated.
    ''' </summary>
    Public Shared Sub SalvarConfiguracao(adquirentes As List(Of IntegrarLojasMFeAdquirente), listaPos As List(Of IntegrarLojasMFePOS), empresa As Empresa, chaveValidador As String)
        empresa.MFEChaveValidador = chaveValidador
        ControleFactory(Of Empresa).GetServer.Atualizar(empresa)

        Dim controleAdquirente = ControleFactory(Of IntegrarLojasMFeAdquirente).GetServer
        For Each adquirente In adquirentes
            If adquirente.ID = 0 Then
                controleAdquirente.Inserir(adquirente)
            Else
                controleAdquirente.Atualizar(adquirente)
            End If
        Next

        Dim controlePos = ControleFactory(Of IntegrarLojasMFePOS).GetServer
        For Each removido In controlePos.BuscarByField("idLoja", empresa.ID.ToString).Where(Function(p) Not listaPos.Any(Function(l) l.ID = p.ID))
            controlePos.Deletar($"ID = {removido.ID}")
        Next
        For Each pos In listaPos
            If pos.ID = 0 Then
                controlePos.Inserir(pos)
            Else
                controlePos.Atualizar(pos)
            End If
        Next
        empresa.MfePos = listaPos
    End Sub

End Class
