/*
 * Integration tests of the SmsService client against a locally started SMS web service that has a
 * database behind it. SmsServiceFixture starts that server once for the class and stops it when
 * the class is done. Each test gets a new SmsService aimed at the fixture's BaseUrl and a random
 * site id, so rows written by other tests or earlier runs do not match. Tests write customers
 * (Kunde) or appointments (Termin) through the service and read them back to check the rules the
 * server applies to updates, group appointments, mobile numbers and deletes.
 */
using System;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading.Tasks;
using SmsClient.Services;
using SmsDb.DataAccess.Entities;
using Xunit;

namespace SmsClient.Tests
{
    /// <summary>
    /// Starts the SMS service stand-in (stubs/SmsService, 019's services on the SQL Server
    /// stand-in) on a free port, once for these tests.
    /// </summary>
    public sealed class SmsServiceFixture : IDisposable
    {
        private readonly SmsServiceHost.Server _server;

        public SmsServiceFixture()
        {
            // Binding port 0 lets the operating system choose a free port. The listener is stopped
            // again at once so the server can bind that port.
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            // The server gets the port and its database connection, and BaseUrl below is built
            // from the same port.
            _server = SmsServiceHost.Server.Start(port, "Data Source=127.0.0.1,1433;Initial Catalog=SMSDB_TESTS;User Id=sa;Password=sa");
            BaseUrl = "http://127.0.0.1:" + port + "/";
        }

        public string BaseUrl { get; }

        public void Dispose()
        {
            // xUnit calls this once, after all tests of the class have run.
            _server.Dispose();
        }
    }

    public class SmsServiceJobTests : IClassFixture<SmsServiceFixture>
    {
        private readonly SmsService _service;
        // A site of its own for every test, so rows of earlier runs do not count.
        private static readonly Random Sites = new Random();
        /// <summary>
        /// Next(1000, int.MaxValue) yields at most int.MaxValue - 1, so the _standortId + 1 used in
        /// Kunde_IsStoredAndReadBack cannot overflow.
        /// </summary>
        private readonly int _standortId = Sites.Next(1000, int.MaxValue);

        public SmsServiceJobTests(SmsServiceFixture fixture)
        {
            _service = new SmsService(new BaseConfig(fixture.BaseUrl));
        }

        /// <summary>
        /// Builds an appointment on this test's site starting ten days from today at 09:00, with
        /// Sollzeit one day earlier and a fixed mobile number. Every call makes a new Guid. The
        /// tests pass typ 4 for group appointments, and status 2 for rows they expect the delete
        /// calls to keep.
        /// </summary>
        private Termin NewTermin(int terminId, int patientId, int typ = 1, int status = 1)
        {
            var beginn = DateTime.Today.AddDays(10).AddHours(9);
            return new Termin
            {
                StandortId = _standortId, TerminId = terminId, PatientId = patientId, Typ = typ, Guid = Guid.NewGuid(),
                Beginn = beginn, Sollzeit = beginn.AddDays(-1), Mobil = "4917112345678", Status = status
            };
        }

        [Fact]
        public void Test_ReachesTheService()
        {
            Assert.True(_service.Test());
        }

        [Fact]
        public async Task Kunde_IsStoredAndReadBack()
        {
            await _service.UpdateKundeAsync(new Kunde { StandortId = _standortId, Kundennummer = "K100", SMSBenutzer = "praxis", SMSVorlauf = 1, SMSEinzeltermin = true });
            // The second update for the same site replaces the customer. SMSEinzeltermin, left out
            // here, reads back as false, so fields are overwritten rather than merged.
            await _service.UpdateKundeAsync(new Kunde { StandortId = _standortId, Kundennummer = "K100", SMSBenutzer = "praxis2", SMSVorlauf = 1 });

            var kunde = await _service.GetKundeAsync(_standortId);

            Assert.Equal("praxis2", kunde.SMSBenutzer);
            Assert.False(kunde.SMSEinzeltermin);
            // A site without a customer gives null rather than an exception.
            Assert.Null(await _service.GetKundeAsync(_standortId + 1));
        }

        [Fact]
        public async Task Termin_UploadUpdateAndStatusSync()
        {
            // Single and batch uploads both add rows. A null version asks for every row of the
            // site.
            await _service.UpdateTerminAsync(NewTermin(1, 10));
            await _service.UpdateTermineAsync(new[] { NewTermin(2, 10), NewTermin(3, 11) });
            var all = await _service.GetTermineAsync(_standortId, null);
            Assert.Equal(new[] { 1, 2, 3 }, all.Select(t => t.TerminId).OrderBy(id => id));

            // The back-sync asks only for rows newer than the highest version it has.
            var maxVersion = all.Max(t => (ulong)(SmsDb.Helpers.Timestamp)t.Version).ToString();
            // maxVersion reads each row's version bytes as a big-endian number and sends the
            // highest as decimal text. For example, bytes ending 01 1F 41 give "73537".
            var moved = NewTermin(2, 10);
            moved.Beginn = moved.Beginn.AddHours(2);
            // The moved appointment carries a fresh Guid, yet the stored row for TerminId 2 is
            // expected to change. Its new version then lies above maxVersion.
            await _service.UpdateTerminAsync(moved);

            // Only the moved row is newer than maxVersion, so exactly one row comes back, with the
            // later start.
            var newer = await _service.GetTermineAsync(_standortId, maxVersion);

            Assert.Equal(2, newer.Single().TerminId);
            Assert.Equal(moved.Beginn, newer.Single().Beginn);
        }

        [Fact]
        public async Task Gruppentermin_ReplacesTheGroupsPatients()
        {
            await _service.UpdateGruppenterminAsync(new[] { NewTermin(5, 1, 4), NewTermin(5, 2, 4) });
            // The second group upload for TerminId 5 replaces the set of patients: patient 1 goes,
            // 2 stays and 3 is added. An empty version string below returns every row of the site.
            await _service.UpdateGruppenterminAsync(new[] { NewTermin(5, 2, 4), NewTermin(5, 3, 4) });

            var termine = await _service.GetTermineAsync(_standortId, "");

            Assert.Equal(new[] { 2, 3 }, termine.Select(t => t.PatientId).OrderBy(id => id));
        }

        [Fact]
        public async Task Mobil_ChangesEveryFutureTerminOfThePatient()
        {
            await _service.UpdateTermineAsync(new[] { NewTermin(1, 10), NewTermin(2, 10), NewTermin(3, 11) });
            var termin = NewTermin(0, 10);
            termin.Mobil = "4916099999999";

            // TerminId 0 matches no stored row. Still, both appointments of patient 10 are
            // expected to get the new number while patient 11 keeps the old one; all three start
            // ten days ahead.
            await _service.UpdateMobilAsync(termin);

            var termine = await _service.GetTermineAsync(_standortId, null);
            Assert.Equal(new[] { "4916099999999", "4916099999999", "4917112345678" }, termine.OrderBy(t => t.TerminId).Select(t => t.Mobil));
        }

        [Fact]
        public async Task DeleteTermin_RemovesUnsentAndKeepsSent()
        {
            await _service.UpdateTermineAsync(new[] { NewTermin(1, 10), NewTermin(2, 10, status: 2), NewTermin(3, 10) });

            // The delete requests carry status 1, so the stored status decides. TerminId 1 is
            // removed, TerminId 2 (stored with status 2) stays, and TerminId 3 was never asked
            // for.
            await _service.DeleteTerminAsync(NewTermin(1, 10));
            await _service.DeleteTermineAsync(new[] { NewTermin(2, 10) });

            var termine = await _service.GetTermineAsync(_standortId, null);
            Assert.Equal(new[] { 2, 3 }, termine.Select(t => t.TerminId).OrderBy(id => id));
        }

        [Fact]
        public async Task DeleteBySiteAndPatient_CountsAndKeepsTheOtherKind()
        {
            await _service.UpdateTermineAsync(new[] { NewTermin(1, 10), NewTermin(2, 11), NewTermin(3, 12, status: 2) });
            await _service.UpdateGruppenterminAsync(new[] { NewTermin(4, 10, 4), NewTermin(4, 11, 4) });

            // Trace: group row of patient 10 goes (1); single TerminId 1 goes (1); of the site's
            // singles, 2 goes and 3 stays for its status 2 (1); group row of patient 11 goes (1).
            // Only TerminId 3 is left, so the last call removes nothing (0).
            Assert.Equal(1, await _service.DeletePatientGruppentermineAsync(_standortId, 10));
            Assert.Equal(1, await _service.DeletePatientEinzeltermineAsync(_standortId, 10));
            Assert.Equal(1, await _service.DeleteKundeEinzeltermineAsync(_standortId));
            Assert.Equal(1, await _service.DeletePatientTermineAsync(_standortId, 11));
            Assert.Equal(0, await _service.DeleteKundeTermineAsync(_standortId));

            var termine = await _service.GetTermineAsync(_standortId, null);
            Assert.Equal(3, termine.Single().TerminId);
        }

        [Fact]
        public async Task ServiceFailure_ReachesTheCallerWithItsMessage()
        {
            // A version that is not a number makes the server fail. The client is expected to
            // throw ResponseException carrying the server's message, which mentions the format.
            var ex = await Assert.ThrowsAsync<ResponseException>(() => _service.GetTermineAsync(_standortId, "keine Zahl"));

            Assert.Contains("format", ex.Message);
        }
    }
}
