/*
 * Finds status "A" groups, either by name or through the GruppePatienten link table for a patient.
 * Each query runs on its own disposed context.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using TelteVex.Exceptions;
using System.Data.Entity;

namespace TelteVex.Repositories
{
    public class GruppeRepository : BaseRepository, IGruppeRepository
    {
        public Gruppe GetByName(String name)
        {
            using (DataContext context = GetContext())
            {
                // Returns the first active group with that name, or null when there is none.
                return context.Gruppen
                    .Where(gruppe => gruppe.Name == name &&
                                       gruppe.Status == "A")
                    .FirstOrDefault();
            }
        }

        public IList<Gruppe> GetByPatient(Patient patient)
        {
            using (DataContext context = GetContext())
            {
                // Distinct collapses a group reached through several link rows for the same
                // patient into one entry. ToList runs the query before the context is disposed.
                return context.GruppePatienten
                    .Include(gruppePatient => gruppePatient.Gruppe)
                    .Where(gruppePatient => gruppePatient.PatientId == patient.Id &&
                                            gruppePatient.Gruppe.Status == "A")
                    .Select(gruppePatient => gruppePatient.Gruppe)
                    .Distinct()
                    .ToList();
            }
        }
    }
}
