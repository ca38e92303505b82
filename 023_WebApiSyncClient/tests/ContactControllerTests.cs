using System;
using System.Collections.Generic;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using System.Threading.Tasks;
using OfflineDb.Services;
using TelteVex.DataAccess.Entities;
using TelteVex.Services;
using WebApiSyncClient.Services;
using Xunit;

namespace WebApiSyncClient.Tests
{
    public class ContactControllerTests
    {
        /// <summary>An interface whose every call is answered by one function of the method's name.</summary>
        private class Fake<T> : RealProxy
        {
            private readonly Func<string, object> _answer;
            private Fake(Func<string, object> answer) : base(typeof(T)) { _answer = answer; }
            public static T Of(Func<string, object> answer) { return (T)new Fake<T>(answer).GetTransparentProxy(); }

            public override IMessage Invoke(IMessage msg)
            {
                var call = (IMethodCallMessage)msg;
                try { return new ReturnMessage(_answer(call.MethodName), null, 0, call.LogicalCallContext, call); }
                catch (Exception ex) { return new ReturnMessage(ex, call); }
            }
        }

        [Fact]
        public void SyncContacts_ServiceKeepsTimingOut_EndsWithTheTimeout()
        {
            var patients = Fake<IPatientService>.Of(name => name == "GetMaxPatientId" ? (object)1 : new List<Patient> { new Patient { PatientId = Guid.NewGuid(), Nachname = "Muster" } });
            var sync = Fake<ISyncService>.Of(name => { throw new TimeoutException(); });
            var settings = Fake<IAuswahlService>.Of(name => true);
            var controller = new ContactController(patients, sync, settings, Fake<IErrorLogService>.Of(name => null), new ActiveRefresher(settings, 1000));

            var upload = Task.Run(() => controller.SyncContacts());

            Assert.Same(upload, Task.WhenAny(upload, Task.Delay(20000)).Result);
            Assert.IsType<TimeoutException>(upload.Exception.InnerException);
        }
    }
}
