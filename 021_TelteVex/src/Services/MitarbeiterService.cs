using OfflineDb.Models;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using TelteVex.Repositories;
using System;
using System.Collections.Generic;

namespace TelteVex.Services
{
    /// <summary>
    /// Service für Mitarbeiter.
    /// </summary>
    public class MitarbeiterService : IMitarbeiterService
    {
        /// <summary>
        /// Das Mitarbeiter-Repository.
        /// </summary>
        private readonly IMitarbeiterRepository _repository;

        /// <summary>
        /// Das Auswahl-Repository.
        /// </summary>
        private readonly IAuswahlRepository _auswahlRepository;

        /// <summary>
        /// Der Kalender-Service.
        /// </summary>
        private readonly IKalenderService _kalenderService;

        /// <summary>
        /// Der Plan-Service.
        /// </summary>
        private readonly IPlanService _planService;

        /// <summary>
        /// Erzeugt eine neue Instanz von MitarbeiterService.
        /// </summary>
        /// <param name="repository">
        /// Das verwendete Mitarbeiter-Repository.
        /// </param>
        /// <param name="auswahlRepository">
        /// Das verwendete Auswahl-Repository.
        /// </param>
        /// <param name="kalenderService">
        /// Der Kalender-Service.
        /// </param>
        /// <param name="planService">
        /// Der Plan-Service.
        /// </param>
        public MitarbeiterService(
            IMitarbeiterRepository repository, 
            IAuswahlRepository auswahlRepository,
            IKalenderService kalenderService,
            IPlanService planService)
        {
            _repository = repository;
            _auswahlRepository = auswahlRepository;
            _kalenderService = kalenderService;
            _planService = planService;
        }

        /// <summary>
        /// Erstellt einen Mitarbeiter oder ändert ihn.
        /// </summary>
        /// <param name="mitarbeiter">
        /// Ein Mitarbeiter.
        /// </param>
        public void CreateOrUpdateMitarbeiter(Mitarbeiter mitarbeiter)
        {
            // Wenn ein neuer Mitarbeiter angelegt wird,
            // die Replikation aber noch nicht gelaufen ist,
            // wird das Replikationsflag auf SkipForReplication
            // gesetzt.
            mitarbeiter.Modified = (int)Modification.SkipForReplication;

            _repository.CreateOrUpdate(mitarbeiter);
            if (mitarbeiter.Id == 0)
            {
                return;
            }

            var plaene = _planService.GetByMitarbeiter(mitarbeiter);
            if (plaene.Count == 0)
            {
                var startDate = DateTime.Now;
                var year = startDate.Year;
                var newStartDate = new DateTime(year, 1, 1);

                var guid = Guid.NewGuid();
                _planService.CreatePlanForMitarbeiter(mitarbeiter, guid, newStartDate);
            }
        }

        /// <summary>
        /// Erstellt eine Resource oder ändert sie.
        /// </summary>
        /// <param name="resource">
        /// Eine Resource.
        /// </param>
        /// <param name="initializing">
        /// Gibt an, ob die Datenbank initialisiert wird.
        /// </param>
        public void CreateOrUpdateResource(ResourceModel resource, bool initializing = false)
        {
            var mitarbeiter = _repository.GetByGuid(resource.ResourceId);
            if ((mitarbeiter != null) & initializing)
            {
                _repository.UpdateResourceId(mitarbeiter, resource.Id, 
                    resource.ShortName, resource.Name);
                return;
            }
            if (mitarbeiter == null)
            {
                mitarbeiter = new Mitarbeiter();
                mitarbeiter.MitarbeiterId = resource.ResourceId;
            }
            mitarbeiter.Kurz = resource.ShortName;
            mitarbeiter.Name = resource.Name;
            mitarbeiter.ResourceShortName = resource.ShortName;
            mitarbeiter.ResourceName = resource.Name;
            var punkt = resource.Name.IndexOf(".");
            mitarbeiter.Nachname = resource.Name.Substring(punkt + 1).Trim();
            mitarbeiter.Vorname = punkt >= 0 ? resource.Name.Substring(0, punkt) : "";
            if (resource.DefaultDuration != null)
            {
                mitarbeiter.Takt = resource.DefaultDuration.Value;
            }
            else
            {
                mitarbeiter.Takt = 15;
            }
            mitarbeiter.Text = resource.Description;
            mitarbeiter.ResourceId = resource.Id;
            CreateOrUpdateMitarbeiter(mitarbeiter);
        }

        /// <summary>
        /// Liefert alle Mitarbeiter 
        /// in alphabetischer Reihenfolge 
        /// nach der Kurzbezeichnung.
        /// </summary>
        /// <returns>
        /// Alle Mitarbeiter.
        /// </returns>
        public IList<Mitarbeiter> GetAllMitarbeiter()
        {
            return _repository.GetAll();
        }

        /// <summary>
        /// Liefert den Mitarbeiter
        /// mit der vorgegebenen ID.
        /// </summary>
        /// <param name="id">
        /// Die ID eines Mitarbeiters.
        /// </param>
        /// <returns>
        /// Der gefundene Mitarbeiter oder null, 
        /// wenn ein solcher Mitarbeiter nicht gefunden wurde.
        /// </returns>
        public Mitarbeiter GetMitarbeiterById(int id)
        {
            return _repository.GetById(id);
        }

        /// <summary>
        /// Liefert den Mitarbeiter
        /// mit der vorgegebenen GUID.
        /// </summary>
        /// <param name="id">
        /// Die GUID eines Mitarbeiters.
        /// </param>
        /// <returns>
        /// Der gefundene Mitarbeiter oder null, 
        /// wenn ein solcher Mitarbeiter nicht gefunden wurde.
        /// </returns>
        public Mitarbeiter GetMitarbeiterByGuid(Guid id)
        {
            return _repository.GetByGuid(id);
        }

        /// <summary>
        /// Liefert den Mitarbeiter
        /// mit der vorgegebenen GUID 
        /// bzw. Kurzbezeichnung.
        /// </summary>
        /// <param name="id">
        /// Die GUID eines Mitarbeiters.
        /// </param>
        /// <param name="kurz">
        /// Die Kurzbezeichnung eines Mitarbeiters.
        /// </param>
        /// <returns>
        /// Der gefundene Mitarbeiter oder null, 
        /// wenn ein solcher Mitarbeiter nicht gefunden wurde.
        /// </returns>
        public Mitarbeiter GetMitarbeiterByGuidOrKurz(Guid id, string kurz)
        {
            return _repository.GetByGuidOrKurz(id, kurz);
        }

        /// <summary>
        /// Liefert Mitarbeiter in alphabetischer Reihenfolge
        /// nach der Kurzbezeichnung.
        /// </summary>
        /// <param name="modified">
        /// Der Modifikationsstatus, nach dem gefiltert werden soll.
        /// </param>
        /// <returns>
        /// Die gefundenen Mitarbeiter.
        /// </returns>
        public IList<Mitarbeiter> GetMitarbeiter(Modification modified = Modification.None)
        {
            return _repository.GetModified(modified);
        }

        /// <summary>
        /// Liefert den Mitarbeiter
        /// mit der vorgegebenen ResourceId.
        /// </summary>
        /// <param name="id">
        /// Die Id eines Mitarbeiters.
        /// </param>
        /// <returns>
        /// Der gefundene Mitarbeiter oder null, 
        /// wenn ein solcher Mitarbeiter nicht gefunden wurde.
        /// </returns>
        public Mitarbeiter GetMitarbeiterByResourceId(int id)
        {
            return _repository.GetByResourceId(id);
        }

        /// <summary>
        /// Liefert den Mitarbeiter
        /// mit der vorgegebenen Kurzbezeichnung.
        /// </summary>
        /// <param name="kurz">
        /// Die Kurzbezeichnung eines Mitarbeiters.
        /// </param>
        /// <returns>
        /// Der gefundene Mitarbeiter oder null, 
        /// wenn ein solcher Mitarbeiter nicht gefunden wurde.
        /// </returns>
        public Mitarbeiter GetMitarbeiterByKurz(string kurz)
        {
            return _repository.GetByKurz(kurz);
        }

        /// <summary>
        /// Initialisiert die Mitarbeiter.
        /// </summary>
        public void InitializeMitarbeiter()
        {
            _repository.Initialize();
        }

        /// <summary>
        /// Setzt das Modifikationsflag für einen Mitarbeiter zurück.
        /// </summary>
        /// <param name="resourceId">
        /// Die Resource-Id eines Mitarbeiters.
        /// </param>
        public void ResetMitarbeiterModified(int resourceId)
        {
            _repository.ResetModified(resourceId);
        }

        /// <summary>
        /// Löscht den Konflikt mit einem modifizierten Mitarbeiter.
        /// </summary>
        /// <param name="id">
        /// Die GUID eines Mitarbeiters.
        /// </param>
        public void ResolveMitarbeiterError(Guid id)
        {
            _repository.ResolveError(id);
        }

        /// <summary>
        /// Setzt das Modifikationsflag 
        /// bei einem Mitarbeiter.
        /// </summary>
        /// <param name="id">
        /// Die ID des Mitarbeiters.
        /// </param>
        /// <param name="modified">
        /// Der entsprechende Flag-Wert.
        /// </param>
        public void SetMitarbeiterModified(int id, Modification modified)
        {
            _repository.SetModified(id, modified);
        }
    }
}
