// Stand-in for the maker's QueroDelivery.Api client library. 033's frmDeliveryManager only declares
// fields of these three types and calls none of their members, so the types are all it holds.
namespace QueroDelivery.Api.Models
{
    public class ResultModel { }

    public class ConfigModel { }
}

namespace QueroDelivery.Api.Controllers
{
    public class QueroController { }
}
