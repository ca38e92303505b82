/*
 * Client for the server's "sms/" endpoints, built on BaseApiService. Each method packs its
 * arguments into a parameter dictionary or a JSON body and sends it. The HandleResponseErrors
 * override turns failures into exceptions, and the method then deserializes the raw Content with
 * the configured settings. Delete and read calls go out as GET with query parameters, while
 * updates and list deletes go out as POST with the entity as the body and the reply ignored.
 */
using Newtonsoft.Json;
using RestSharp;
using Serilog;
using SmsDb.DataAccess.Entities;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace SmsClient.Services
{
    public class SmsService : BaseApiService
    {
        /// <summary>
        /// The logger is static, so every construction replaces it for all instances; when none is
        /// passed, a console logger is built.
        /// </summary>
        internal static ILogger Log;

        public SmsService(IBaseConfig config, ILogger log = null)
            : base(config)
        {
            if (log != null)
            {
                Log = log;
            }
            else
            {
                Log = new LoggerConfiguration().WriteTo.Console().CreateLogger();
            }
        }

        protected override void HandleResponseErrors(IRestResponse response)
        {
            // Status 200 and 410 both count as success, so a Gone reply is returned to the caller
            // and its Content is still parsed by the calling method.
            if (response.StatusCode == System.Net.HttpStatusCode.OK || response.StatusCode == System.Net.HttpStatusCode.Gone)
            {
                return;
            }

            // Transport failures such as a refused connection have no server body, so the
            // client-side exception's message and trace are rethrown as a ResponseException.
            if (response.ErrorException != null)
            {
                throw new ResponseException(response.ErrorException.Message, response.ErrorException.StackTrace);
            }

            Exception ex = null;

            try
            {
                // Any failure here falls back to a plain Exception with the HTTP status
                // description. This includes empty Content, which deserializes to null and makes
                // the ToResponseException call throw.
                ex = JsonConvert.DeserializeObject<ExceptionResponse>(response.Content).ToResponseException();
            }
            catch
            {
                ex = new Exception(response.StatusDescription);
            }

            throw ex;
        }

        public async Task<int> DeleteKundeTermineAsync(int standortId)
        {
            var parameters = new Dictionary<string, object>();
            parameters.Add("standortId", standortId);

            // The type argument only affects RestSharp's own Data parsing; the count returned is
            // read by deserializing Content as an int.
            var response = await GetAsync<bool>("sms/DeleteKundeTermineAsync", parameters);

            return JsonConvert.DeserializeObject<int>(response.Content, config.SerializerSettings);
        }

        public async Task<int> DeleteKundeEinzeltermineAsync(int standortId)
        {
            var parameters = new Dictionary<string, object>();
            parameters.Add("standortId", standortId);

            var response = await GetAsync<bool>("sms/DeleteKundeEinzeltermineAsync", parameters);

            return JsonConvert.DeserializeObject<int>(response.Content, config.SerializerSettings);
        }

        public async Task<int> DeleteKundeGruppentermineAsync(int standortId)
        {
            var parameters = new Dictionary<string, object>();
            parameters.Add("standortId", standortId);

            var response = await GetAsync<bool>("sms/DeleteKundeGruppentermineAsync", parameters);

            return JsonConvert.DeserializeObject<int>(response.Content, config.SerializerSettings);
        }

        public async Task<int> DeletePatientTermineAsync(int standortId, int patientId)
        {
            var parameters = new Dictionary<string, object>();
            parameters.Add("standortId", standortId);
            parameters.Add("patientId", patientId);

            // Both ids go as query parameters, for example standortId=3 and patientId=42.
            var response = await GetAsync<bool>("sms/DeletePatientTermineAsync", parameters);

            return JsonConvert.DeserializeObject<int>(response.Content, config.SerializerSettings);
        }

        public async Task<int> DeletePatientEinzeltermineAsync(int standortId, int patientId)
        {
            var parameters = new Dictionary<string, object>();
            parameters.Add("standortId", standortId);
            parameters.Add("patientId", patientId);

            var response = await GetAsync<bool>("sms/DeletePatientEinzeltermineAsync", parameters);

            return JsonConvert.DeserializeObject<int>(response.Content, config.SerializerSettings);
        }
        public async Task<int> DeletePatientGruppentermineAsync(int standortId, int patientId)
        {
            var parameters = new Dictionary<string, object>();
            parameters.Add("standortId", standortId);
            parameters.Add("patientId", patientId);

            var response = await GetAsync<int>("sms/DeletePatientGruppentermineAsync", parameters);

            return JsonConvert.DeserializeObject<int>(response.Content, config.SerializerSettings);
        }
        
        public async Task DeleteTerminAsync(Termin termin)
        {
            // The boolean reply is discarded; the task completes once the call succeeds and faults
            // if HandleResponseErrors throws.
            await PostAsync<bool>("sms/DeleteTerminAsync", termin);
        }

        public async Task DeleteTermineAsync(IEnumerable<Termin> termine)
        {
            await PostAsync<bool>("sms/DeleteTermineAsync", termine);
        }

        public async Task<Kunde> GetKundeAsync(int standortId)
        {
            var parameters = new Dictionary<string, object>();
            parameters.Add("standortId", standortId);
            var response = await GetAsync<Kunde>("sms/GetKundeAsync", parameters);

            return JsonConvert.DeserializeObject<Kunde>(response.Content, config.SerializerSettings);
        }

        /// <summary>
        /// maxVersion is sent as a string query parameter. The list is rebuilt from Content, so a
        /// JSON body of null gives a null list.
        /// </summary>
        public async Task<List<Termin>> GetTermineAsync(int standortId, string maxVersion)
        {
            var parameters = new Dictionary<string, object>();
            parameters.Add("standortId", standortId);
            parameters.Add("maxVersion", maxVersion);

            var response = await GetAsync<List<Termin>>("sms/GetTermineAsync", parameters);

            return JsonConvert.DeserializeObject<List<Termin>>(response.Content, config.SerializerSettings);
        }

        /// <summary>
        /// Synchronous call that expects the reply body to be a JSON string, which is unwrapped
        /// before it is returned.
        /// </summary>
        public string Hello(string name)
        {
            var parameters = new Dictionary<string, object>();
            parameters.Add("name", name);
            var response = Get("sms/hello", parameters);

            return JsonConvert.DeserializeObject<string>(response.Content, config.SerializerSettings);
        }

        /// <summary>
        /// Sends a GET with no parameters, since Execute skips a null dictionary, and reads the
        /// JSON reply as a boolean.
        /// </summary>
        public bool Test()
        {
            var response = Get("sms/test", null);

            return JsonConvert.DeserializeObject<bool>(response.Content, config.SerializerSettings);
        }

        public async Task UpdateKundeAsync(Kunde kunde)
        {
            // Sends the whole customer entity as a camel-cased JSON body; any reply content is
            // ignored.
            await PostAsync<bool>("sms/UpdateKundeAsync", kunde);
        }

        public async Task UpdateMobilAsync(Termin termin)
        {
            await PostAsync<bool>("sms/UpdateMobilAsync", termin);
        }

        public async Task UpdateTerminAsync(Termin termin)
        {
            await PostAsync<bool>("sms/UpdateTerminAsync", termin);
        }

        public async Task UpdateTermineAsync(IEnumerable<Termin> termine)
        {
            await PostAsync<bool>("sms/UpdateTermineAsync", termine);
        }
        /// <summary>
        /// Sends the whole collection in one POST body as a JSON array.
        /// </summary>
        public async Task UpdateGruppenterminAsync(IEnumerable<Termin> termine)
        {
            await PostAsync<bool>("sms/UpdateGruppenterminAsync", termine);
        }
    }
}
