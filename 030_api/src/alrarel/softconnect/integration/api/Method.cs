/*
 * HTTP verbs a request model can carry, such as DELETE for device removal.
 */
namespace alrarel.softconnect.integration.api
{
    public enum Method
    {
        GET, POST, PUT, DELETE
    };

}
