using OfflineDb.Models;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using TelteVex.Repositories;
using System;
using System.Collections.Generic;
using System.Linq;

namespace TelteVex.Services
{
    /// <summary>
    /// Service für Leistungen.
    /// </summary>
    public class LeistungService : ILeistungService
    {
        /// <summary>
        /// Das Leistung-Repository.
        /// </summary>
        private readonly ILeistungRepository _repository;

        /// <summary>
        /// Das Auftrag-Repository.
        /// </summary>
        private readonly IAuftragRepository _auftragRepository;

        /// <summary>
        /// Das Auswahl-Repository.
        /// </summary>
        private readonly IAuswahlRepository _auswahlRepository;

        /// <summary>
        /// Das Kalenderspalte-Repository.
        /// </summary>
        private readonly IKalenderspalteRepository _kalenderspalteRepository;

        /// <summary>
        /// Das Termin-Repository.
        /// </summary>
        private readonly ITerminRepository _terminRepository;

        /// <summary>
        /// Erzeugt eine neue Instanz von LeistungService.
        /// </summary>
        /// <param name="repository">
        /// Das verwendete Leistung-Repository.
        /// </param>
        /// <param name="auftragRepository">
        /// Das verwendete Auftrag-Repository.
        /// </param>
        /// <param name="auswahlRepository">
        /// Das verwendete Auswahl-Repository.
        /// </param>
        /// <param name="kalenderspalteRepository">
        /// Das verwendete Kalenderspalte-Repository.
        /// </param>
        /// <param name="terminRepository">
        /// Das verwendete Termin-Repository.
        /// </param>
        public LeistungService(
            ILeistungRepository repository,
            IAuftragRepository auftragRepository,
            IAuswahlRepository auswahlRepository,
            IKalenderspalteRepository kalenderspalteRepository,
            ITerminRepository terminRepository)
        {
            _repository = repository;
            _auftragRepository = auftragRepository;
            _auswahlRepository = auswahlRepository;
            _kalenderspalteRepository = kalenderspalteRepository;
            _terminRepository = terminRepository;
        }

        /// <summary>
        /// Erstellt eine Leistung oder ändert sie.
        /// </summary>
        /// <param name="leistung">
        /// Eine Leistung.
        /// </param>
        public void CreateOrUpdateLeistung(Leistung leistung)
        {
            leistung.Modified = (int)Modification.SkipForReplication;
            _repository.CreateOrUpdate(leistung);
        }

        /// <summary>
        /// Erstellt einen Task oder ändert ihn.
        /// </summary>
        /// <param name="task">
        /// Ein Task.
        /// </param>
        /// <param name="initializing">
        /// Gibt an, ob die Datenbank initialisiert wird.
        /// </param>
        public void CreateOrUpdateTask(TaskModel task, bool initializing = false)
        {
            var leistung = _repository.GetByGuidOrKurz(task.TaskId, task.Name);
            if (leistung != null & initializing)
            {
                _repository.UpdateTaskId(leistung, task.Id);
                return;
            }
            if (leistung == null)
            {
                leistung = new Leistung();
            }
            leistung.LeistungId = task.TaskId;
            leistung.Kurz = task.Name;
            leistung.Name = task.Description;
            leistung.Dauer = task.Duration;
            if (task.IsDeleted)
            {
                if (IsLeistungDeleteable(leistung))
                {
                    leistung.Status = "D";
                }
                else
                {
                    leistung.Status = "I";
                }
            }
            else if (!task.IsActive)
            {
                leistung.Status = "I";
            }
            else
            {
                leistung.Status = "A";
            }
            leistung.Vorbereitung = task.IsPassive;
            leistung.Nachbereitung = task.IsPassive;
            leistung.TaskId = task.Id;
            CreateOrUpdateLeistung(leistung);
        }

        /// <summary>
        /// Liefert alle Leistungen
        /// in alphabetischer Reihenfolge 
        /// nach der Kurzbezeichnung.
        /// </summary>
        /// <returns>
        /// Alle Leistungen.
        /// </returns>
        public IList<Leistung> GetAllLeistungen()
        {
            return _repository.GetAll();
        }

        /// <summary>
        /// Liefert die Leistung
        /// mit der vorgegebenen ID.
        /// </summary>
        /// <param name="id">
        /// Die ID einer Leistung.
        /// </param>
        /// <returns>
        /// Die gefundene Leistung oder null, 
        /// wenn eine solche Leistung nicht gefunden wurde.
        /// </returns>
        public Leistung GetLeistungById(int id)
        {
            return _repository.GetById(id);
        }

        /// <summary>
        /// Liefert die Leistung
        /// mit der vorgegebenen GUID.
        /// </summary>
        /// <param name="id">
        /// Die GUID einer Leistung.
        /// </param>
        /// <returns>
        /// Die gefundene Leistung oder null, 
        /// wenn eine solche Leistung nicht gefunden wurde.
        /// </returns>
        public Leistung GetLeistungByGuid(Guid id)
        {
            return _repository.GetByGuid(id);
        }

        /// <summary>
        /// Liefert die Leistung
        /// mit der vorgegebenen GUID 
        /// bzw. Kurzbezeichnung.
        /// </summary>
        /// <param name="id">
        /// Die GUID der Leistung.
        /// </param>
        /// <param name="kurz">
        /// Die Kurzbezeichnung einer Leistung.
        /// </param>
        /// <returns>
        /// Die gefundene Leistung oder null, 
        /// wenn eine solche Leistung nicht gefunden wurde.
        /// </returns>
        public Leistung GetLeistungByGuidOrKurz(Guid id, string kurz)
        {
            return _repository.GetByGuidOrKurz(id, kurz);
        }

        /// <summary>
        /// Liefert die Leistung
        /// mit der vorgegebenen Kurzbezeichnung.
        /// </summary>
        /// <param name="kurz">
        /// Die Kurzbezeichnung einer Leistung.
        /// </param>
        /// <returns>
        /// Die gefundene Leistung oder null, 
        /// wenn eine solche Leistung nicht gefunden wurde.
        /// </returns>
        public Leistung GetLeistungByKurz(string kurz)
        {
            return _repository.GetByKurz(kurz);
        }

        /// <summary>
        /// Liefert die Leistung
        /// mit der vorgegebenen Task-ID.
        /// </summary>
        /// <param name="id">
        /// Die ID eines Tasks.
        /// </param>
        /// <returns>
        /// Die gefundene Leistung oder null, 
        /// wenn eine solche Leistung nicht gefunden wurde.
        /// </returns>
        public Leistung GetLeistungByTaskId(int id)
        {
            return _repository.GetByTaskId(id);
        }

        /// <summary>
        /// Liefert Leistungen in alphabetischer Reihenfolge
        /// nach der Kurzbezeichnung.
        /// </summary>
        /// <param name="modified">
        /// Der Modifikationsstatus, nach dem gefiltert werden soll.
        /// </param>
        /// <returns>
        /// Die gefundenen Leistungen.
        /// </returns>
        public IList<Leistung> GetLeistungen(Modification modified = Modification.None)
        {
            return _repository.GetModified(modified);
        }

        /// <summary>
        /// Initialisiert die Leistungen.
        /// </summary>
        public void InitializeLeistungen()
        {
            _repository.Initialize();
        }

        /// <summary>
        /// Prüft, ob eine Leistung löschbar ist.
        /// </summary>
        /// <param name="leistung">
        /// Eine Leistung.
        /// </param>
        public bool IsLeistungDeleteable(Leistung leistung)
        {
            var spalten = _kalenderspalteRepository.GetByLeistung(leistung);
            if (spalten.Any())
            {
                return false;
            }
            var gruppen = _repository.GetLeistungsgruppenByLeistung(leistung.Id);
            if (gruppen.Any())
            {
                return false;
            }
            var auftraege = _auftragRepository.GetByLeistung(leistung);
            if (auftraege.Any())
            {
                return false;
            }
            var nextTermin = _terminRepository.GetNextTerminByLeistung(leistung);
            if (nextTermin != null)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Setzt das Modifikationsflag für eine Leistung zurück.
        /// </summary>
        /// <param name="taskId">
        /// Die Task-ID einer Leistung.
        /// </param>
        public void ResetLeistungModified(int taskId)
        {
            _repository.ResetModified(taskId);
        }

        /// <summary>
        /// Löscht den Konflikt mit einer modifizierten Leistung.
        /// </summary>
        /// <param name="id">
        /// Die GUID einer Leistung.
        /// </param>
        public void ResolveLeistungError(Guid id)
        {
            _repository.ResolveError(id);
        }

        /// <summary>
        /// Setzt das Modifikationsflag 
        /// bei einer Leistung.
        /// </summary>
        /// <param name="id">
        /// Die ID der Leistung.
        /// </param>
        /// <param name="modified">
        /// Der entsprechende Flag-Wert.
        /// </param>
        public void SetLeistungModified(int id, Modification modified)
        {
            _repository.SetModified(id, modified);
        }
    }
}
