/*
 * Declares the read calls returning MODEL_GET and the write calls taking MODEL_SET; Edit takes a
 * nullable id.
 */
using IntegracaoBriveVo.Models.BriveVo;

namespace IntegracaoBriveVo.API.Controller
{
    interface IController<MODEL_GET, MODEL_SET>
    {
        MODEL_GET Get();
        MODEL_GET GetByPage(long page);
        MODEL_GET GetAll();
        MODEL_GET GetByID(long id);

        RespostaGeneric Edit(MODEL_SET model, long? id);
        RespostaGeneric Add(MODEL_SET model);
    }
}
