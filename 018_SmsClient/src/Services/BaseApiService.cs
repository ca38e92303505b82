/*
 * Wraps RestSharp so that service subclasses can send GET and POST calls to the configured base
 * URL. Every call builds a new RestClient through GetRestClient and runs the request either
 * synchronously or through a callback bridged to a Task. It then passes the response to the
 * virtual HandleResponseErrors hook before returning it. The base hook does nothing, so error
 * handling depends on the subclass override, and callers parse the raw Content themselves.
 */
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace SmsClient.Services
{
    public class BaseApiService
    {
        protected IBaseConfig config;

        public BaseApiService(IBaseConfig config)
        {
            this.config = config;
        }

        public void Dispose()
        {
        }

        /// <summary>
        /// Blocking GET that sends any parameters as request parameters; the override may throw
        /// instead of returning.
        /// </summary>
        public IRestResponse Get(string path, Dictionary<string, object> parameters)
        {
            IRestResponse response = Execute(path, parameters, Method.GET);
            HandleResponseErrors(response);

            return response;
        }

        public async Task<IRestResponse<T>> GetAsync<T>(string path, Dictionary<string, object> parameters) where T : new()
        {
            IRestResponse<T> response = await ExecuteAsync<T>(path, parameters, Method.GET);
            HandleResponseErrors(response);

            return response;
        }

        public IRestResponse Post(string path, Dictionary<string, object> parameters)
        {
            IRestResponse response = Execute(path, parameters, Method.POST);
            HandleResponseErrors(response);

            return response;
        }

        /// <summary>
        /// Returns the typed response as the untyped interface, and checks for errors only after
        /// the awaited callback completes.
        /// </summary>
        public async Task<IRestResponse> PostAsync<T>(string path, Dictionary<string, object> parameters) where T : new()
        {
            IRestResponse<T> response = await ExecuteAsync<T>(path, parameters, Method.POST);
            HandleResponseErrors(response);

            return response;
        }

        /// <summary>
        /// Sends obj as a JSON body serialized with config.SerializerSettings, so its names are
        /// camel-cased. Extra headers go only onto this call's new client and never carry into
        /// later requests.
        /// </summary>
        public IRestResponse Post(string path, object obj, List<HttpHeader> headers = null)
        {
            var client = GetRestClient();

            if (headers != null)
            {
                foreach (var header in headers)
                {
                    client.AddDefaultHeader(header.Name, header.Value);
                }
            }

            var request = new RestRequest(path, Method.POST);
            request.AddParameter("application/json", JsonConvert.SerializeObject(obj, config.SerializerSettings), ParameterType.RequestBody);
            IRestResponse response = client.Execute(request);
            HandleResponseErrors(response);

            return response;
        }

        public Task<IRestResponse<T>> PostAsync<T>(string path, object obj, List<HttpHeader> headers = null) where T : new()
        {
            var client = GetRestClient();

            if (headers != null)
            {
                foreach (var header in headers)
                {
                    client.AddDefaultHeader(header.Name, header.Value);
                }
            }

            // Bridges the callback-based ExecuteAsync to a Task. Because HandleResponseErrors runs
            // inside the try, its exception becomes a faulted task rather than one thrown on the
            // callback thread.
            var result = new TaskCompletionSource<IRestResponse<T>>();
            var request = new RestRequest(path, Method.POST);            
            request.AddParameter("application/json", JsonConvert.SerializeObject(obj, config.SerializerSettings), ParameterType.RequestBody);
            client.ExecuteAsync<T>(request, response =>
            {
                try
                {
                    HandleResponseErrors(response);
                    result.SetResult(response);
                }
                catch (Exception ex)
                {
                    result.SetException(ex);
                }
            });

            return result.Task;
        }

        /// <summary>
        /// Shared synchronous path that does not check for errors, so the public callers run
        /// HandleResponseErrors on its result.
        /// </summary>
        protected IRestResponse Execute(string path, Dictionary<string, object> parameters, Method method)
        {
            var client = GetRestClient();
            var request = new RestRequest(path, method);

            if (parameters != null)
            {
                foreach (var parameter in parameters)
                {
                    // Added with RestSharp's default parameter type, so on a GET a pair such as
                    // standortId=5 is sent in the query string.
                    request.AddParameter(parameter.Key, parameter.Value);
                }
            }

            return client.Execute(request);
        }

        protected Task<IRestResponse<T>> ExecuteAsync<T>(string path, Dictionary<string, object> parameters, Method method) where T : new()
        {
            var client = GetRestClient();
            var result = new TaskCompletionSource<IRestResponse<T>>();
            var request = new RestRequest(path, method);

            if (parameters != null)
            {
                foreach (var parameter in parameters)
                {
                    request.AddParameter(parameter.Key, parameter.Value);
                }
            }

            // Completes the task with whatever response arrives, failures included; checking is
            // left to the caller, as GetAsync does after awaiting.
            client.ExecuteAsync<T>(request, response =>
            {
                try
                {
                    result.SetResult(response);
                }
                catch (Exception ex)
                {
                    result.SetException(ex);
                }
            });

            return result.Task;
        }

        protected RestClient GetRestClient()
        {
            // new Uri throws if ApiBaseUrl is null or not an absolute URI, so a bad setting shows
            // up on the first request.
            var client = new RestClient
            {
                BaseUrl = new Uri(config.ApiBaseUrl)
            };

            client.AddDefaultHeader("Accept", "application/json");
            client.AddDefaultHeader("Content-Type", "application/json;charset=utf-8");

            return client;
        }

        /// <summary>
        /// Extension point that runs after each public request; this base version accepts every
        /// response.
        /// </summary>
        protected virtual void HandleResponseErrors(IRestResponse response)
        {
        }
    }
}
