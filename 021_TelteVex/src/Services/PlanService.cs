/*
 * Builds and reads an employee's weekly plan rows through a plan repository.
 * CreatePlanForMitarbeiter reads the default start and end times from the "Global" selection
 * values, with fixed text used when a value is empty. It then stores seven rows under the caller's
 * id.
 */
using System;
using System.Collections.Generic;
using TelteVex.DataAccess.Entities;
using TelteVex.Repositories;

namespace TelteVex.Services
{
    public class PlanService : IPlanService
    {
        private readonly IPlanRepository _repository;
        private readonly IAuswahlRepository _auswahlRepository;

        public PlanService(IPlanRepository repository, IAuswahlRepository auswahlRepository)
        {
            _repository = repository;
            _auswahlRepository = auswahlRepository;
        }

        public IList<Plan> GetByMitarbeiter(Mitarbeiter mitarbeiter)
        {
            return _repository.GetByMitarbeiter(mitarbeiter);
        }

        public void CreatePlanForMitarbeiter(Mitarbeiter mitarbeiter, Guid id, DateTime start)
        {
            // Defaultwerte aus der Auswahl holen
            var von = _auswahlRepository.GetWertByName("Global", "Beginn");
            
            if (von == string.Empty)
                von = "01.01.1900 07:00";

            var bis = _auswahlRepository.GetWertByName("Global", "Ende");

            if (bis == string.Empty)
                bis = "01.01.1900 20:00";

            // Writes one row per weekday number, 1 through 7, so each call adds seven rows.
            for (var i = 1; i <= 7; i++)
            {
                var plan = new Plan();
                // All seven rows share this PlanId, which groups them as one week.
                plan.PlanId = id;
                plan.Status = "ABWESEND";
                plan.Typ = 1;
                plan.Wochentag = i;
                // DateTime.Parse uses the current culture, so stored text that culture can't read
                // throws FormatException.
                plan.Beginn = DateTime.Parse(von);
                plan.Ende = DateTime.Parse(bis);
                plan.Wert = 204;
                plan.MitarbeiterId = mitarbeiter.Id;
                plan.MitarbeiterKurz = mitarbeiter.Kurz;
                plan.Timestamp = start;
                _repository.Create(plan);
            }
        }
    }
}
