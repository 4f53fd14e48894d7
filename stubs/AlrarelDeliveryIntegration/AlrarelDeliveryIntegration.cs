// Stand-in for the maker's alrarel.delivery.integration client library. 033's frmDeliveryManager only
// declares fields of these three types and calls none of their members, so the types are all it holds.
namespace alrarel.delivery.integration.Client
{
    public class Configuration { }
}

namespace alrarel.delivery.integration.Model
{
    public class Delivery { }
}

namespace alrarel.delivery.integration.Api
{
    public class DeliveriesApi { }
}
