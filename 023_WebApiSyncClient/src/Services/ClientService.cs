using System;
using System.Collections.Generic;
using System.Net;
using Newtonsoft.Json;
using OfflineDb.Models;
using RestSharp;
using WebApiSyncClient.Exceptions;
using WebApiSyncClient.Models;

namespace WebApiSyncClient.Services
{
    /// <summary>
    /// Lists the booking instances (clients) a user may sign in to, from the identity server
    /// (IdSrvBaseUrl, path api/clients).
    /// </summary>
    public class ClientService
    {
        protected BaseConfig config;

        public ClientService(BaseConfig config)
        {
            this.config = config;
        }

        /// <summary>
        /// Null when the credentials are refused; ConnectionException when the server cannot be
        /// reached.
        /// </summary>
        public List<ClientModel> GetByUser(UserCredentialsModel credentials)
        {
            var client = new RestClient { BaseUrl = new Uri(config.IdSrvBaseUrl) };
            var request = new RestRequest("api/clients", Method.POST);
            request.AddParameter("application/json", JsonConvert.SerializeObject(credentials, config.SerializerSettings), ParameterType.RequestBody);

            IRestResponse response = client.Execute(request);
            if (response.ResponseStatus != ResponseStatus.Completed)
            {
                throw new ConnectionException();
            }
            if (response.StatusCode != HttpStatusCode.OK)
            {
                return null;
            }
            return JsonConvert.DeserializeObject<List<ClientModel>>(response.Content, config.SerializerSettings);
        }
    }
}
