/*
 * Holds the API base address and the Json.NET settings that the service classes use to write
 * request bodies and parse responses.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;

namespace SmsClient
{
    public class BaseConfig : IBaseConfig
    {
        public string ApiBaseUrl { get; set; }

        public JsonSerializerSettings SerializerSettings { get; set; }

        public BaseConfig(string apiBaseUrl)
        {
            ApiBaseUrl = apiBaseUrl;
            SerializerSettings = new JsonSerializerSettings();            
            // Property names are written in camel case, so a property StandortId goes out as
            // "standortId".
            SerializerSettings.ContractResolver = new CamelCasePropertyNamesContractResolver();
        }
    }
}
