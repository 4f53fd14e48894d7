/*
 * Generic wrapper for a body whose payload sits under a data field.
 */
namespace AiqFome.Api.Models
{
    public class ResultDataModel<T>
    {
        public T data { get; set; }
    }
}
