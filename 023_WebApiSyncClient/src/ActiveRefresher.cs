/*
 * Coordinates which of several sync clients is the active one, using a shared
 * "WebApiSync"/"ActiveClient" setting read and written through the injected service. A per-process
 * worker id is claimed with SetActive, confirmed through the IsActiveClient property (which
 * records the time of the last success) and cleared with ReleaseActiveClient; RefreshActive and
 * IsNotActive compare the elapsed time against a timeout derived from the wait interval.
 */
using StarkePraxis;
using System;
using Newtonsoft.Json;
using System.Windows.Forms;
using System.Threading;
using TelteVex.DataAccess;
using TelteVex.Services;
using TelteVex.Helpers;
using TelteVex.DataAccess.Entities;
using System.Web;

namespace WebApiSyncClient
{
  public class ActiveRefresher
    {
        /// <summary>
        /// Static, so every instance in one process claims the slot under the same id; the
        /// timestamp is shared the same way.
        /// </summary>
        private static Guid _workerId = Guid.NewGuid();
        private static DateTime _activeTimestamp;

        private IAuswahlService _auswahlService;
        private int _wait;
        private int _activeTimeout;

        public ActiveRefresher(IAuswahlService auswahlService, int testInterval)
        {
            _auswahlService = auswahlService;
            if (testInterval >= Constants.MININTERVAL)
            {
                _wait = testInterval;
            } else
            {
                Auswahl auswahlWait = _auswahlService.GetAuswahlByName("WebApiSync", "Interval", Constants.DEFAULTINTERVAL.ToString());
                _wait = int.Parse(auswahlWait.Wert);
            }

            // Wait is in milliseconds and the timeout in seconds; integer division means 60000
            // gives 60 * 5 = 300, and any wait under 1000 gives 0.
            _activeTimeout = _wait / 1000 * 5; // 5 Intervalle inaktiv entsprechen einem Timeout

        }

        public bool IsActiveClient
        {
            get
            {
                if (_auswahlService.IsActiveClient("WebApiSync", "ActiveClient", _activeTimeout, _workerId))
                {
                    _activeTimestamp = DateTime.Now;
                    return true;
                } else {
                    Console.Write(".");
                    return false;
                }
            } 

        }

        public bool IsNotActive() {
            // Before any successful check the timestamp is DateTime.MinValue, so this returns
            // true.
            return DateTime.Now.Subtract(_activeTimestamp).TotalSeconds > _activeTimeout;
        }

        public bool RefreshActive()
        {
            bool IsActiveClientValue=true;
            // Statusaktualiserung reicht alle (Timeout / 2) Sekunden
            if (DateTime.Now.Subtract(_activeTimestamp).TotalSeconds > _activeTimeout / 2)
            {
                for (int i=0; i < 3; i++)
                {
                    IsActiveClientValue = IsActiveClient;
                    if (IsActiveClientValue)
                    {
                        return IsActiveClientValue;
                    }
                    // A failed third attempt still sleeps once more before false is returned.
                    Wait();     // evtl. ist der Aktive Client nur kurzzeitig nicht erreichbar
                }
            }
            return IsActiveClientValue;
        }
        public void ReleaseActiveClient()
        {
            Auswahl auswahl = _auswahlService.GetAuswahlByName("WebApiSync", "ActiveClient", "");
            // Clears the value only when it holds this worker's id, so another client's claim is
            // left in place.
            if (auswahl.Wert == _workerId.ToString())
            {
                auswahl.Wert = null;  // aktiven Status aggeben
                _auswahlService.CreateOrUpdateAuswahl(auswahl);
            }
        }

        public void SetActive()
        {
            Auswahl auswahl = _auswahlService.GetAuswahlByName("WebApiSync", "ActiveClient", "");
            // Overwrites whatever id is stored, without checking it first.
            auswahl.Wert = _workerId.ToString();                          // activ-Status beantragen!
            _auswahlService.CreateOrUpdateAuswahl(auswahl);
        }

        public void Wait()
        {
            Thread.Sleep(_wait);
        }




    }
}
