/*
 * Filter and paging options for querying audit records. Text filters default to empty rather than
 * null, DateFilterType defaults to "OPERATION_DATE", and page number and size default to 0.
 */
namespace CalraRio.ApiManager.Integracao.Auditoria.Model
{
    public class AuditFilters
    {
        public string DateStart { get; set; }
        public string DateEnd { get; set; }
        public string DateFilterType { get; set; } = "OPERATION_DATE";
        public string Screen { get; set; } = string.Empty;
        public string Shift { get; set; } = string.Empty;
        public string LancamentoOrigem { get; set; } = string.Empty;
        public string LancamentoOrigemId { get; set; } = string.Empty;
        public string UsuarioId { get; set; } = string.Empty;
        public string UsuarioAutorizacaoId { get; set; } = string.Empty;
        public int PageNumber { get; set; } = 0;
        public int PageSize { get; set; } = 0;
    }
}
