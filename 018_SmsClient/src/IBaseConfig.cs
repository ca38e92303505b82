/*
 * Contract for the base URL and JSON settings that each service reads.
 */
namespace SmsClient
{
    using Newtonsoft.Json;
    using Serilog;
    public interface IBaseConfig
    {
        string ApiBaseUrl { get; set; }

        JsonSerializerSettings SerializerSettings { get; set; }
    }
}
