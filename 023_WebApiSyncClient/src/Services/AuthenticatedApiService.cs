/*
 * Get and Post build a RestSharp request and hand it to Execute. Execute creates a client for the
 * configured base address, adds the JSON Accept header, the current token and any extra headers,
 * sends the request and turns transport failures and 401 into exceptions. Any other HTTP status
 * comes back in the response for the caller to check.
 */
using System;
using System.Collections.Generic;
using System.Net;
using Newtonsoft.Json;
using RestSharp;
using WebApiSyncClient.Exceptions;

namespace WebApiSyncClient.Services
{
    /// <summary>
    /// REST calls to the web API (ApiBaseUrl) with the bearer token of the authentication
    /// service. A refused token raises AuthorizationException, a lost connection
    /// ConnectionException and a timeout TimeoutException; uploads leave out the version fields.
    /// </summary>
    public class AuthenticatedApiService
    {
        protected BaseConfig config;

        private readonly AuthenticationService _authenticationService;

        public AuthenticatedApiService(BaseConfig config, AuthenticationService authenticationService)
        {
            this.config = config;
            _authenticationService = authenticationService;
        }

        public IRestResponse Get(string path, Dictionary<string, object> parameters, List<HttpHeader> headers = null)
        {
            var request = new RestRequest(path, Method.GET);
            // With null parameters the request goes out with no query values; for GET, RestSharp
            // sends added parameters in the query string.
            if (parameters != null)
            {
                foreach (var parameter in parameters)
                {
                    request.AddParameter(parameter.Key, parameter.Value);
                }
            }
            return Execute(request, headers);
        }

        public IRestResponse Post(string path, object obj, List<HttpHeader> headers = null)
        {
            var request = new RestRequest(path, Method.POST);
            // The object becomes the JSON body, serialized with the config's settings, under the
            // content type application/json.
            request.AddParameter("application/json", JsonConvert.SerializeObject(obj, config.IgnoreVersionSerializerSettings), ParameterType.RequestBody);
            return Execute(request, headers);
        }

        private IRestResponse Execute(RestRequest request, List<HttpHeader> headers)
        {
            // A new client per call reads AccessToken anew each time, so a refreshed token applies
            // to the next request.
            var client = new RestClient { BaseUrl = new Uri(config.ApiBaseUrl) };
            client.AddDefaultHeader("Accept", "application/json");
            client.AddDefaultHeader("Authorization", "Bearer " + _authenticationService.AccessToken);
            if (headers != null)
            {
                foreach (var header in headers)
                {
                    // Extra headers go on this per-call client, so they affect only this request.
                    client.AddDefaultHeader(header.Name, header.Value);
                }
            }

            IRestResponse response = client.Execute(request);
            // Tested before the general check: a timed-out response isn't Completed either and
            // would otherwise raise ConnectionException.
            if (response.ResponseStatus == ResponseStatus.TimedOut)
            {
                throw new TimeoutException();
            }
            if (response.ResponseStatus != ResponseStatus.Completed)
            {
                throw new ConnectionException();
            }
            // Only 401 throws; a 404 or 500, for example, returns as a completed response.
            if (response.StatusCode == HttpStatusCode.Unauthorized)
            {
                throw new AuthorizationException();
            }
            return response;
        }
    }
}
