/*
 * Contract for Termin entities and their AppointmentModel counterparts. It covers create-or-update
 * from either form, and lookups by Guid, task id, date range, or Modification filter with id
 * bounds. It also offers calls that mark appointments sent or ignored, delete or update them by
 * Guid list, and replace a Termin's appointment id or Guid.
 */
using OfflineDb.Models;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using System;
using System.Collections.Generic;

namespace TelteVex.Services
{
    public interface ITerminService
    {
        #region Methods

        void CreateOrUpdateAppointment(AppointmentModel appointment, bool initializing = false);

        /// <summary>
        /// termineGruppe defaults to null and init is a nullable bool, so callers may leave both
        /// unset.
        /// </summary>
        void CreateOrUpdateTermin(Termin termin, List<TerminGruppe> termineGruppe = null, bool? init = null, bool initializing = false);

        void DeleteAppointments(List<Guid> guids);

        Auftrag GetAuftragById(int id);

        IList<Termin> GetAppointmentByGuid(Guid id);

        IList<Termin> GetAppointmentByGuidWithResources(Guid id);

        IList<TerminGruppe> GetGruppentermine(Termin termin);

        int GetMaxTerminId();

        Termin GetTerminByAppointmentTaskId(Guid id);

        IList<Termin> GetTermine(Modification modified = Modification.None, int minId = 0, int maxId = 0);

        IList<Termin> GetTermineByDate(DateTime beginn, DateTime ende);

        void InitializeTermine(DateTime? startDate);

        void ResolveTerminError(Guid id);

        void SetAppointmentIgnored(Guid id, bool setSent = false);

        /// <summary>
        /// Returns a nullable int, so callers must handle getting no value back.
        /// </summary>
        int? SetAppointmentSent(Guid id, DateTime timestamp);

        void SetTermineModifiedByMitarbeiter(Mitarbeiter mitarbeiter, DateTime beginn, Modification modified = Modification.None);

        void SetTerminIgnored(Termin termin);

        void UpdateAppointments(List<Guid> guids);

        void UpdateTerminAppointmentId(Termin termin, int appointmentId);

        void UpdateTerminId(Termin termin, Guid terminId);

        #endregion Methods
    }
}
