Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace Impressoes
    ''' <summary>
    ''' The printers of the restaurant's print sectors (A_CAIXA_RESTAURANTE_SETORES): a sector names
    ''' its printer in DescricaoImpressora (the Windows printer, or the port of the printer model
    ''' the settings choose). A sector without one prints on the program's printer.
    ''' </summary>
    Public NotInheritable Class GetImpressora

        ''' <summary>The ticket printer of the sector whose ID is setor.</summary>
        Public Shared Function ByIndiceSetor(setor As Int32) As PrintManager.PrintManager.Impressao
            Dim impressora As New PrintManager.PrintManager.Impressao(Global.Mireria.Configuracao.Enuns.TipoImpressao.Ticket)
            Dim setorImpressao = ControleFactory(Of RestauranteSetor).GetLocal().BuscarById(setor)
            If setorImpressao IsNot Nothing Then impressora.NomeImpressora = setorImpressao.DescricaoImpressora
            Return impressora
        End Function

    End Class
End Namespace
