Namespace Modelo
    ''' <summary>
    ''' Print-manager row of the tables database (table gerenciadorimpressao). ImpressoraConfigEnum picks the printer a layout goes to: the ticket printer (Padrao and
    ''' ImpressoraPadrao are its other names) or a sector's conference printer (Conferencia).
    ''' </summary>
    <Serializable>
    <BaseRestaurante>
    Public Class GerenciadorImpressao
        Inherits ModeloBase

        Public Enum ImpressoraConfigEnum
            ImpressoraTicket
            ImpressoraConferenciaSetor
            Padrao = ImpressoraTicket
            ImpressoraPadrao = ImpressoraTicket
            Conferencia = ImpressoraConferenciaSetor
        End Enum
    End Class
End Namespace
