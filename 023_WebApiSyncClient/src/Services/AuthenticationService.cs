using System;
using System.Net;
using Newtonsoft.Json;
using OfflineDb.Models;
using RestSharp;
using WebApiSyncClient.Exceptions;
using WebApiSyncClient.Models;

namespace WebApiSyncClient.Services
{
    /// <summary>
    /// Gets the OAuth tokens from the identity server (IdSrvBaseUrl, path connect/token) and keeps
    /// the current access token for AuthenticatedApiService.
    /// </summary>
    public class AuthenticationService
    {
        protected BaseConfig config;

        public AuthenticationService(BaseConfig config)
        {
            this.config = config;
        }

        public string AccessToken { get; private set; }

        /// <summary>
        /// Password grant for the given booking instance (acr_values tenant:ClientId). Null when
        /// the credentials are refused.
        /// </summary>
        public AuthenticationResponseModel Authenticate(UserCredentialsModel credentials, ClientModel client)
        {
            var request = new RestRequest("connect/token", Method.POST);
            request.AddParameter("grant_type", "password");
            request.AddParameter("username", credentials.UserName);
            request.AddParameter("password", credentials.Password);
            request.AddParameter("scope", config.Scope);
            request.AddParameter("acr_values", "tenant:" + client.ClientId);
            return RequestToken(request);
        }

        /// <summary>
        /// Null when the refresh token is no longer accepted, so the caller signs in again.
        /// </summary>
        public AuthenticationResponseModel RefreshAccessToken(string refreshToken)
        {
            var request = new RestRequest("connect/token", Method.POST);
            request.AddParameter("grant_type", "refresh_token");
            request.AddParameter("refresh_token", refreshToken);
            return RequestToken(request);
        }

        private AuthenticationResponseModel RequestToken(RestRequest request)
        {
            var client = new RestClient { BaseUrl = new Uri(config.IdSrvBaseUrl) };
            request.AddParameter("client_id", config.ClientId);
            request.AddParameter("client_secret", config.ClientSecret);

            IRestResponse response = client.Execute(request);
            if (response.ResponseStatus == ResponseStatus.TimedOut)
            {
                throw new TimeoutException();
            }
            if (response.ResponseStatus != ResponseStatus.Completed)
            {
                throw new ConnectionException();
            }
            if (response.StatusCode != HttpStatusCode.OK)
            {
                return null;
            }

            var result = JsonConvert.DeserializeObject<AuthenticationResponseModel>(response.Content);
            AccessToken = result?.AccessToken;
            return result;
        }
    }
}
