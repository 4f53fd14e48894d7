/*
 * Holds the access and refresh tokens from authentication; only those two properties are public.
 */
using Newtonsoft.Json;

namespace IFood.API.IFoodModels.Authentication
{
    public class AuthenticationAuthorizationModel
    {
        public string accessToken { get; set; }
        public string refreshToken { get; set; }
        private string type { get; set; }
        private int expiresIn { get; set; }
    }
}
