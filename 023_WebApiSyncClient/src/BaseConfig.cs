/*
 * Collects the settings for a web API sync: client credentials and scope, API and identity server
 * base URLs read through an injected service during construction, and two JSON serializer settings
 * for callers to choose between.
 */
using System.Net;
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;
using TelteVex.Services;

namespace WebApiSyncClient
{
    public class BaseConfig
    {
        public string ClientId { get; set; } = "YOUR_CLIENT_ID";

        public string ClientSecret { get; set; } = "YOUR_CLIENT_SECRET";
        public string Scope { get; set; } = "hausbesuch offline_access";
        public string ApiBaseUrl { get; set; }
        public string IdSrvBaseUrl { get; set; }

        public JsonSerializerSettings SerializerSettings { get; set; }
        public JsonSerializerSettings IgnoreVersionSerializerSettings { get; set; }

        public BaseConfig(IAuswahlService auswahlService)
        {
            // This changes a process-wide setting, so constructing this class affects every later
            // connection made through ServicePointManager, not just these URLs.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            ApiBaseUrl = auswahlService.GetWertByName("WebApiSync", "ApiBaseUrl", "");
            IdSrvBaseUrl = auswahlService.GetWertByName("WebApiSync", "IdSrvBaseUrl", "");
            // The camel-case resolver writes property names with a lowercase first letter, so
            // ClientId becomes clientId.
            SerializerSettings = new JsonSerializerSettings {ContractResolver = new CamelCasePropertyNamesContractResolver()};
            IgnoreVersionSerializerSettings = new JsonSerializerSettings
                                              {ContractResolver = new IgnoreVersionSerializerContractResolver()};
        }
    }
}
