/*
 * Reads and writes Auswahl entries addressed by a pair of strings, a group and a name, with
 * GetByNames fetching several names of one group in a single call.
 */
using System;
using System.Collections.Generic;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface IAuswahlRepository
    {
        Auswahl GetByName(string gruppe, string name);

        List<Auswahl> GetByNames(string gruppe, List<string> names);

        string GetWertByName(string gruppe, string name);

        void CreateOrUpdate(Auswahl auswahl);

        void DeleteByName(string gruppe, string name);

        bool IsActiveClient(string gruppe, string name, int timeout, Guid id);
    }
}
