/*
 * During Newtonsoft deserialization, the snake_case keys access_token, refresh_token and
 * expires_in map onto these three properties.
 */
using Newtonsoft.Json;

namespace WebApiSyncClient.Models
{
    public class AuthenticationResponseModel
    {
        [JsonProperty("access_token")]
        public string AccessToken { get; set; }

        [JsonProperty("refresh_token")]
        public string RefreshToken { get; set; }

        [JsonProperty("expires_in")]
        public int ExpiresIn { get; set; }
    }
}
