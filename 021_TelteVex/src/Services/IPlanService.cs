/*
 * Contract for listing the Plan entities of a Mitarbeiter and for creating one for it with a given
 * Guid and start time.
 */
using OfflineDb.Models;
using TelteVex.DataAccess.Entities;
using System;
using System.Collections.Generic;

namespace TelteVex.Services
{
    public interface IPlanService
    {
        #region Methods

        IList<Plan> GetByMitarbeiter(Mitarbeiter mitarbeiter);

        void CreatePlanForMitarbeiter(Mitarbeiter mitarbeiter, Guid id, DateTime start);

        #endregion Methods
    }
}
