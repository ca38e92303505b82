/*
 * Service counterpart of IAuswahlRepository with the same group and name keys; GetAuswahlByName
 * and GetWertByName also take an optional wert argument that the repository methods lack.
 */
using System;
using System.Collections.Generic;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Services
{
    public interface IAuswahlService
    {
        Auswahl GetAuswahlByName(string gruppe, string name, string wert = "");

        List<Auswahl> GetAuswahlByNames(string gruppe, List<string> names);

        string GetWertByName(string gruppe, string name, string wert = "");

        void CreateOrUpdateAuswahl(Auswahl auswahl);

        void DeleteAuswahlByName(string gruppe, string name);

        bool IsActiveClient(string gruppe, string name, int timeout, Guid id);
    }
}
