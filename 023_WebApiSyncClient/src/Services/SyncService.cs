using Newtonsoft.Json;
using OfflineDb;
using OfflineDb.Models;
using OfflineDb.TransferObjects.Lookups;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Net;
using System.Web;
using WebApiSyncClient.Exceptions;
using WebApiSyncClient.Models;

namespace WebApiSyncClient.Services
{
    /* reads and writes offline database to Web API server */
    public class SyncService : AuthenticatedApiService, ISyncService
    {
        public SyncService(BaseConfig config, AuthenticationService authenticationService)
            : base(config, authenticationService) { }

        public List<AppointmentModel> SyncAppointments(DateTime? beginDate, string rowVersion = null, int? resourceId = null)
        {
            var query = new Dictionary<string, object>();
            // With a rowVersion, beginDate is ignored and the date range is kept at its widest, so
            // the row version alone picks the rows.
            if (rowVersion == null)
            {
                if (beginDate != null)
                {
                    query.Add("beginDate", beginDate.Value.ToString("yyyy-MM-dd"));
                }
                else
                {
                    query.Add("beginDate", "1753-01-01");
                }
            }
            else
            {
                query.Add("beginDate", "1753-01-01");
            }
            // The end of the range is fixed for every appointment pull.
            query.Add("endDate", "2099-12-31");
            if (rowVersion != null)
            {
                query.Add("rowVersion", rowVersion);
            }
            if (resourceId != null)
            {
                query.Add("resourceId", resourceId.Value);
            }

            /* API version must be specified */
            var headers = new List<HttpHeader>();
            headers.Add(new HttpHeader() { Name = "X-API-VERSION", Value = "3" });

            /* output of first sync call */
            var response = Get("sync/appointments", query, headers);
            // Any non-OK status ends paging and returns the rows gathered so far, without raising
            // an error.
            var appointments = new List<AppointmentModel>();

            /* keep getting rows until no rows returned for the minimum rowVersion */
            while (response.StatusCode == HttpStatusCode.OK)
            {
                var minRowVersion = GetRowVersionFromLinkHeader(response);
                var newAppointments = JsonConvert.DeserializeObject<List<AppointmentModel>>(response.Content, config.SerializerSettings);
                // An empty page ends paging even if the Link header still names a next row
                // version.
                if (response.StatusCode != HttpStatusCode.OK || newAppointments.Count == 0)
                {
                    /* http://stackoverflow.com/questions/12660418/why-the-link-header-does-not-work-with-the-facebook-graph-api */
                    /* "Note that THIS IS NOT A RELIABLE WAY TO DETECT END OF PAGINATION! Page 22 for the above generic example has 0 items returned with a status 200 with no next header link - once you request it. It may have the next link if you don't request it." */
                    break;
                }
                appointments.AddRange(newAppointments);
                // Paging continues only while the Link header supplies a row version.
                if (minRowVersion == string.Empty)
                {
                    /* no next page in the link header */
                    break;
                }
                // The indexer adds or overwrites the key. Add would throw on the second page, or
                // on the first when the caller passed a rowVersion.
                query["rowVersion"] = minRowVersion;
                response = Get("sync/appointments", query, headers);
            }

            return appointments;
        }

        /// <summary>
        /// Reads one page. rowVersion is handed back for the next call: empty when the page had no
        /// rows or no next link, unchanged when the status is not OK. Callers can loop until it is
        /// empty.
        /// </summary>
        public List<AppointmentModel> SyncAppointmentChunks(DateTime beginDate, DateTime endDate, ref string rowVersion)
        {
            var query = new Dictionary<string, object>();
            query.Add("beginDate", beginDate.ToString("yyyy-MM-dd"));
            query.Add("endDate", endDate.ToString("yyyy-MM-dd"));
            query.Add("rowVersion", rowVersion);

            /* API version must be specified */
            var headers = new List<HttpHeader>();
            headers.Add(new HttpHeader() { Name = "X-API-VERSION", Value = "3" });

            /* output of sync call */
            var response = Get("sync/appointments", query, headers);
            var appointments = new List<AppointmentModel>();

            /* get one chunk of rows for the given rowVersion */
            if (response.StatusCode == HttpStatusCode.OK)
            {
                var newAppointments = JsonConvert.DeserializeObject<List<AppointmentModel>>(response.Content, config.SerializerSettings);
                if (response.StatusCode != HttpStatusCode.OK || newAppointments.Count == 0)
                {
                    /* http://stackoverflow.com/questions/12660418/why-the-link-header-does-not-work-with-the-facebook-graph-api */
                    /* "Note that THIS IS NOT A RELIABLE WAY TO DETECT END OF PAGINATION! Page 22 for the above generic example has 0 items returned with a status 200 with no next header link - once you request it. It may have the next link if you don't request it." */
                    rowVersion = "";
                }
                else
                {
                    appointments.AddRange(newAppointments);
                    // May set the empty string when this page is the last one.
                    rowVersion = GetRowVersionFromLinkHeader(response);
                }
            }

            return appointments;
        }

        public IRestResponse SyncAppointments(IEnumerable<AppointmentModel> appointments)
        {
            /* API version must be specified */
            var headers = new List<HttpHeader>();
            headers.Add(new HttpHeader() { Name = "X-API-VERSION", Value = "3" });

            /* send the transfer object to the server */
            var response = Post("sync/appointments", appointments, headers);
            if (response.StatusCode == HttpStatusCode.Unauthorized)
            {
                throw new AuthorizationException();
            }
            if (response.StatusCode != HttpStatusCode.OK)
            {
                // ThrowSyncErrors always throws, so the return below is reached only on OK.
                ThrowSyncErrors(response);
            }
            return response;
        }

        public LookupsModel SyncLookups(string rowVersion = null)
        {
            /* API version must be specified */
            var headers = new List<HttpHeader>();
            headers.Add(new HttpHeader() { Name = "X-API-VERSION", Value = "3" });
            var query = new Dictionary<string, object>();
            if (rowVersion != null)
            { 
                query.Add("rowVersion", rowVersion);
            }

            /* client calls server */
            var response = Get("sync/lookups", query, headers);
            // One request only: the Link header is not followed and the status code is not checked
            // before the body is deserialized.
            return JsonConvert.DeserializeObject<LookupsModel>(response.Content, config.SerializerSettings);
        }

        public List<ContactModel> SyncPatients(string rowVersion = null)
        {
            var query = new Dictionary<string, object>();
            if (rowVersion != null)
            {
                query.Add("rowVersion", rowVersion);
            }

            /* API version must be specified */
            var headers = new List<HttpHeader>();
            // Patients are pulled and pushed with API version 4; every other endpoint here uses 3.
            headers.Add(new HttpHeader() { Name = "X-API-VERSION", Value = "4" });

            /* output of first sync call */
            var response = Get("sync/patients", query, headers);
            var patients = new List<ContactModel>();

            /* keep getting rows until no rows returned for the minimum rowVersion */
            while (response.StatusCode == HttpStatusCode.OK)
            {
                // Read from the headers before the body; an empty result means this page is the
                // last.
                var minRowVersion = GetRowVersionFromLinkHeader(response);
                var newPatients = JsonConvert.DeserializeObject<List<ContactModel>>(response.Content, config.SerializerSettings);
                if (response.StatusCode != HttpStatusCode.OK || newPatients.Count == 0)
                {
                    /* http://stackoverflow.com/questions/12660418/why-the-link-header-does-not-work-with-the-facebook-graph-api */
                    /* "Note that THIS IS NOT A RELIABLE WAY TO DETECT END OF PAGINATION! Page 22 for the above generic example has 0 items returned with a status 200 with no next header link - once you request it. It may have the next link if you don't request it." */
                    break;
                }
                patients.AddRange(newPatients);
                if (minRowVersion == string.Empty)
                {
                    /* no next page in the link header */
                    break;
                }
                // The indexer adds or overwrites the key, so this works whether or not the first
                // call sent a rowVersion.
                query["rowVersion"] = minRowVersion;
                response = Get("sync/patients", query, headers);
            }

            return patients;
        }

        public IRestResponse SyncPatients(IEnumerable<ContactModel> contacts)
        {
            /* API version must be specified */
            var headers = new List<HttpHeader>();
            headers.Add(new HttpHeader() { Name = "X-API-VERSION", Value = "4" });

            /* send the transfer object to the server */
            var response = Post("sync/patients", contacts, headers);
            if (response.StatusCode == HttpStatusCode.Unauthorized)
            {
                throw new AuthorizationException();
            }
            if (response.StatusCode != HttpStatusCode.OK)
            {
                ThrowSyncErrors(response);
            }
            return response;
        }

        public List<ResourceModel> SyncResources(string rowVersion = null)
        {
            /* API version must be specified */
            var headers = new List<HttpHeader>();
            headers.Add(new HttpHeader() { Name = "X-API-VERSION", Value = "3" });

            var query = new Dictionary<string, object>();
            if (rowVersion != null)
            {
                /* client calls server with its link header */
                query.Add("rowVersion", rowVersion);
            }

            /* client calls server */
            var response = Get("sync/resources", query, headers);
            // One request only, without paging; the status code is not checked.
            return JsonConvert.DeserializeObject<List<ResourceModel>>(response.Content, config.SerializerSettings);
        }

        public IRestResponse SyncResources(IEnumerable<ResourceModel> resources)
        {
            /* API version must be specified */
            var headers = new List<HttpHeader>();

            /* the client calls with API version 3 */
            headers.Add(new HttpHeader() { Name = "X-API-VERSION", Value = "3" });

            /* client calls */
            var response = Post("sync/resources", resources, headers);
            if (response.StatusCode == HttpStatusCode.Unauthorized)
            {
                throw new AuthorizationException();
            }
            if (response.StatusCode != HttpStatusCode.OK)
            {
                ThrowSyncErrors(response);
            }
            return response;
        }

        public List<TaskModel> SyncTasks(string rowVersion = null)
        {
            /* API version must be specified */
            var headers = new List<HttpHeader>();
            headers.Add(new HttpHeader() { Name = "X-API-VERSION", Value = "3" });

            var query = new Dictionary<string, object>();
            // The rowVersion key is sent even when it is null, unlike the other pulls.
            query.Add("rowVersion", rowVersion);

            query.Add("deleted", true);

            /* client calls server */
            var response = Get("sync/tasks", query, headers);
            // One request only, without paging; the status code is not checked.
            return JsonConvert.DeserializeObject<List<TaskModel>>(response.Content, config.SerializerSettings);
        }

        public IRestResponse SyncTasks(IEnumerable<TaskModel> tasks)
        {
            /* API version must be specified */
            var headers = new List<HttpHeader>();

            /* the client calls with API version 3 */
            headers.Add(new HttpHeader() { Name = "X-API-VERSION", Value = "3" });

            /* client calls */
            var response = Post("sync/tasks", tasks, headers);
            // Unlike the other pushes, a 401 is not mapped to AuthorizationException here and goes
            // through ThrowSyncErrors like any other failure.
            if (response.StatusCode != HttpStatusCode.OK)
            {
                ThrowSyncErrors(response);
            }
            return response;
        }

        public List<UserModel> SyncUsers(string rowVersion = null)
        {
            /* API version must be specified */
            var headers = new List<HttpHeader>();
            headers.Add(new HttpHeader() { Name = "X-API-VERSION", Value = "3" });

            var query = new Dictionary<string, object>();
            if (rowVersion != null)
            {
                /* client calls server with its link header */
                query.Add("rowVersion", rowVersion);
            }

            /* client calls server */
            var response = Get("sync/users", query, headers);
            // One request only, without paging; the status code is not checked.
            return JsonConvert.DeserializeObject<List<UserModel>>(response.Content, config.SerializerSettings);
        }

        protected void ThrowSyncErrors(IRestResponse response)
        {
            List<SyncError> syncErrors = null;

            try
            {
                /* attempt to get a list of sync errors from response content */
                var rc = JsonConvert.DeserializeObject<ResponseContent>(response.Content, config.SerializerSettings);
                // Message is itself JSON text, so it is parsed a second time into the error list.
                // A null body or a null Message fails here and ends in ContentException.
                syncErrors = JsonConvert.DeserializeObject<List<SyncError>>(rc.Message, config.SerializerSettings);
            }
            catch (Exception)
            {
                /* this is when the output is not as expected (because of a server side crash) */
                throw new ContentException(response.Content);
            }
            // Thrown outside the try so the catch does not turn it into ContentException. This
            // method never returns normally.
            throw new SyncException(syncErrors);
        }

        /* gets row version from within the link header sent by Web API server. Like this
         * NextPage: https://offline.example:850/api/v1/patients?beginDate=2016-06-30&endDate=2016-06-30&permission=access&rowVersion=DoABdHMAAAAB */
        private string GetRowVersionFromLinkHeader(IRestResponse response)
        {
            string minRowVersion = string.Empty;
            foreach (var param in response.Headers)
            {
                // The header name must match "Link" exactly, including case. Only the first
                // matching header that has the parameter is used.
                if (param.Name == "Link")
                {
                    var link = param.Value.ToString();
                    /* want the rowVersion parameter and not to change the client rowVersion parameter name */
                    int j = link.IndexOf("rowVersion=");
                    // A match at index 0 is not taken. When no Link header carries the parameter,
                    // the empty string is returned, which callers read as "no next page".
                    if (j > 0)
                    {
                        /* value is between the equals and the closing angle bracket */
                        int k = link.IndexOf(">", j);
                        // The value starts 11 characters after the match, the length of
                        // "rowVersion=", and runs up to the first '>' after it. The header must
                        // hold that '>', or Substring throws.
                        minRowVersion = HttpUtility.UrlDecode(link.Substring(j + 11, k - j - 11));
                        // HttpUtility.UrlDecode turns a literal '+' into a space, so spaces are
                        // turned back into '+'. Example: "rowVersion=x1+y2>" decodes to "x1 y2"
                        // and ends as "x1+y2", the token the server sent.
                        minRowVersion = minRowVersion.Replace(' ', '+');
                        break;
                    }
                }
            }
            return minRowVersion;
        }
    }
}
