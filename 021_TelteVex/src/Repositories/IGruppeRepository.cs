/*
 * Finds a Gruppe by name or lists the Gruppen for a patient.
 */
using System.Collections.Generic;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface IGruppeRepository
    {
        Gruppe GetByName(string name);
        IList<Gruppe> GetByPatient(Patient patient);
    }
}
