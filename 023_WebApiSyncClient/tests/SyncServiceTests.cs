using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using OfflineDb.Models;
using TelteVex.DataAccess.Entities;
using TelteVex.Services;
using WebApiSyncClient.Exceptions;
using WebApiSyncClient.Models;
using WebApiSyncClient.Services;
using Xunit;

namespace WebApiSyncClient.Tests
{
    /// <summary>
    /// Starts the sync web API stand-in (stubs/SyncApi) on a free port with two rows per page.
    /// </summary>
    public sealed class SyncApiFixture : IDisposable
    {
        private readonly Process _process;

        public SyncApiFixture()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            Port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            string exe = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(typeof(SyncApiFixture).Assembly.Location), "../../../../stubs/SyncApi/bin/Debug/SyncApi.exe"));
            _process = Process.Start(new ProcessStartInfo("mono", "\"" + exe + "\" --port " + Port + " --pagesize 2") { UseShellExecute = false });
            for (int i = 0; i < 100; i++)
            {
                try
                {
                    using (new TcpClient("127.0.0.1", Port)) return;
                }
                catch (SocketException)
                {
                    Thread.Sleep(200);
                }
            }
        }

        public int Port { get; }

        public void Dispose()
        {
            _process.Kill();
            _process.Dispose();
        }
    }

    public class SyncServiceTests : IClassFixture<SyncApiFixture>
    {
        /// <summary>The two addresses 023 reads from the Auswahl group WebApiSync.</summary>
        private class Settings : IAuswahlService
        {
            private readonly int _port;
            public Settings(int port) { _port = port; }

            public string GetWertByName(string gruppe, string name, string wert = "")
            {
                return name == "IdSrvBaseUrl" ? "http://127.0.0.1:" + _port + "/" : name == "ApiBaseUrl" ? "http://127.0.0.1:" + _port + "/api/v1/" : wert;
            }

            public Auswahl GetAuswahlByName(string gruppe, string name, string wert = "") { throw new NotSupportedException(); }
            public List<Auswahl> GetAuswahlByNames(string gruppe, List<string> names) { throw new NotSupportedException(); }
            public void CreateOrUpdateAuswahl(Auswahl auswahl) { throw new NotSupportedException(); }
            public void DeleteAuswahlByName(string gruppe, string name) { throw new NotSupportedException(); }
            public bool IsActiveClient(string gruppe, string name, int timeout, Guid id) { throw new NotSupportedException(); }
        }

        private readonly BaseConfig _config;
        private readonly UserCredentialsModel _credentials = new UserCredentialsModel { UserName = "praxis", Password = "praxis" };

        public SyncServiceTests(SyncApiFixture fixture)
        {
            _config = new BaseConfig(new Settings(fixture.Port));
        }

        private SyncService SignedIn()
        {
            var authentication = new AuthenticationService(_config);
            var client = new ClientService(_config).GetByUser(_credentials).Single();
            Assert.NotNull(authentication.Authenticate(_credentials, client));
            return new SyncService(_config, authentication);
        }

        [Fact]
        public void SignIn_ListsTheInstanceAndGivesTokens()
        {
            var clients = new ClientService(_config).GetByUser(_credentials);
            Assert.Equal("TELTEVEX", clients.Single().InitialCatalog);

            var authentication = new AuthenticationService(_config);
            var tokens = authentication.Authenticate(_credentials, clients.Single());
            Assert.Equal(tokens.AccessToken, authentication.AccessToken);

            var refreshed = authentication.RefreshAccessToken(tokens.RefreshToken);
            Assert.NotEqual(tokens.AccessToken, refreshed.AccessToken);
        }

        [Fact]
        public void SignIn_RefusedCredentials_GiveNull()
        {
            var wrong = new UserCredentialsModel { UserName = "praxis", Password = "falsch" };
            Assert.Null(new ClientService(_config).GetByUser(wrong));
            Assert.Null(new AuthenticationService(_config).Authenticate(wrong, new ClientModel { ClientId = "teltevex" }));
        }

        [Fact]
        public void Tasks_PushedThenPulledFromTheirVersion()
        {
            var service = SignedIn();
            var before = service.SyncTasks((string)null);
            string maxVersion = before.Count == 0 ? null : before.OrderByDescending(t => t.VersionAsInt).First().Version;
            var task = new TaskModel { TaskId = Guid.NewGuid(), Name = "KG", Duration = 20, IsActive = true };

            service.SyncTasks(new[] { task });

            var pulled = service.SyncTasks(maxVersion);
            Assert.Equal(task.TaskId, pulled.Single().TaskId);
            Assert.Equal(20, pulled.Single().Duration);
        }

        [Fact]
        public void Patients_ArePulledPageByPageThroughTheLinkHeader()
        {
            var service = SignedIn();
            var contacts = Enumerable.Range(1, 5).Select(i => new ContactModel { ContactId = Guid.NewGuid(), LastName = "Muster" + i }).ToList();

            service.SyncPatients(contacts);

            var pulled = service.SyncPatients();
            Assert.Subset(new HashSet<Guid>(pulled.Select(c => c.ContactId)), new HashSet<Guid>(contacts.Select(c => c.ContactId)));
        }

        [Fact]
        public void Appointments_WithoutToken_ThrowAuthorizationException()
        {
            var service = new SyncService(_config, new AuthenticationService(_config));

            Assert.Throws<AuthorizationException>(() => service.SyncAppointments(new List<AppointmentModel>()));
        }
    }
}
