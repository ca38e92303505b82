/*
 * Builds the calendar columns for an employee. AddMitarbeiterToTageskalender adds one column to
 * the shared day view and creates that view first if the repository has none.
 * CreateWochenkalenderForMitarbeiter creates a new personal calendar with one column per weekday,
 * and the number of weekdays depends on the opening hours from the plan repository. HasKalender
 * only passes the check on to the calendar repository.
 */
using TelteVex.DataAccess.Entities;
using TelteVex.Repositories;
using System.Linq;

namespace TelteVex.Services
{
    /// <summary>
    /// Service für Kalender.
    /// </summary>
    public class KalenderService : IKalenderService
    {
        /// <summary>
        /// Das Kalender-Repository.
        /// </summary>
        private readonly IKalenderRepository _repository;

        /// <summary>
        /// Das Kalenderspalte-Repository.
        /// </summary>
        private readonly IKalenderspalteRepository _kalenderspalteRepository;

        /// <summary>
        /// Das Plan-Repository.
        /// </summary>
        private readonly IPlanRepository _planRepository;

        /// <summary>
        /// Erzeugt eine neue Instanz von KalenderService.
        /// </summary>
        /// <param name="repository">
        /// Das verwendete Kalender-Repository.
        /// </param>
        /// <param name="kalenderspalteRepository">
        /// Das verwendete Kalenderspalte-Repository.
        /// </param>
        /// <param name="planRepository">
        /// Das verwendete Plan-Repository.
        /// </param>
        public KalenderService(
            IKalenderRepository repository, 
            IKalenderspalteRepository kalenderspalteRepository,
            IPlanRepository planRepository)
        {
            _repository = repository;
            _kalenderspalteRepository = kalenderspalteRepository;
            _planRepository = planRepository;
        }

        /// <summary>
        /// Fügt einen Mitarbeiter zum Tageskalender hinzu.
        /// </summary>
        /// <param name="mitarbeiter">
        /// Ein Mitarbeiter.
        /// </param>
        public void AddMitarbeiterToTageskalender(Mitarbeiter mitarbeiter)
        {
            // The existing day view is reused. Only when the repository returns null is a new one
            // built with Typ 1 and System set to true and then stored, so later calls find and
            // reuse it.
            var kalender = _repository.GetTagesansicht();
            if (kalender == null)
            {
                kalender = new Kalender();
                kalender.Typ = 1;
                kalender.Name = "Tagesansicht";
                kalender.System = true;
                _repository.Create(kalender);
            }

            // Every call adds a new column. Calling this twice for the same employee gives two
            // day-view columns, because nothing here checks for an existing one.
            var spalte = new Kalenderspalte();

            // The column copies kalender.Id after Create has run on a new calendar, so the
            // creation step must stay before this line.
            spalte.KalenderId = kalender.Id;
            spalte.KalenderName = kalender.Name;
            spalte.MitarbeiterId = mitarbeiter.Id;
            spalte.Kurz = mitarbeiter.Kurz;
            spalte.Name = mitarbeiter.Name;
            spalte.Takt = mitarbeiter.Takt;
            // Wochentag and Folge are 0 here, which keeps this column apart from the week-calendar
            // columns numbered from 1 upward.
            spalte.Wochentag = 0;
            spalte.Folge = 0;
            spalte.Text = "Heute";

            _kalenderspalteRepository.Create(spalte);
        }

        /// <summary>
        /// Erstellt einen Wochenkalender für einen Mitarbeiter.
        /// </summary>
        /// <param name="mitarbeiter">
        /// Ein Mitarbeiter.
        /// </param>
        public void CreateWochenkalenderForMitarbeiter(Mitarbeiter mitarbeiter)
        {
            // A new week calendar is created on every call without looking for an existing one.
            // HasKalender is the separate check callers can use first.
            var kalender = new Kalender();
            kalender.Typ = 0;
            kalender.Name = mitarbeiter.Name;
            kalender.System = false;
            kalender.Text = "Wochenkalender";
            _repository.Create(kalender);

            // The default range ends at Freitag. Any opening-hours entry for Sonntag extends the
            // range to Sonntag, and otherwise one for Samstag extends it to Samstag. For example,
            // opening hours with a Saturday entry but no Sunday entry end the range at Samstag.
            var wochentage = (int)Wochentage.Freitag;
            var oeffnungszeiten = _planRepository.GetOeffnungszeiten();
            if (oeffnungszeiten.Where(plan => plan.Wochentag == (int)Wochentage.Sonntag).FirstOrDefault() != null)
            {
                wochentage = (int)Wochentage.Sonntag;
            }
            else if (oeffnungszeiten.Where(plan => plan.Wochentag == (int)Wochentage.Samstag).FirstOrDefault() != null)
            {
                wochentage = (int)Wochentage.Samstag;
            }

            // One column is created for each integer from 1 up to the chosen enum value, so the
            // column count equals that value's number.
            for (var tag = 1; tag <= wochentage; tag++)
            {
                var spalte = new Kalenderspalte();

                spalte.KalenderId = kalender.Id;
                spalte.KalenderName = kalender.Name;
                spalte.MitarbeiterId = mitarbeiter.Id;
                spalte.Kurz = mitarbeiter.Kurz;
                spalte.Name = mitarbeiter.Name;
                spalte.Takt = mitarbeiter.Takt;
                spalte.Wochentag = tag;
                // The label comes from the enum case that matches tag. A number that matches no
                // case leaves Text unset.
                switch (tag)
                {
                    case (int)Wochentage.Montag:
                        spalte.Text = "Montag";
                        break;
                    case (int)Wochentage.Dienstag:
                        spalte.Text = "Dienstag";
                        break;
                    case (int)Wochentage.Mittwoch:
                        spalte.Text = "Mittwoch";
                        break;
                    case (int)Wochentage.Donnerstag:
                        spalte.Text = "Donnerstag";
                        break;
                    case (int)Wochentage.Freitag:
                        spalte.Text = "Freitag";
                        break;
                    case (int)Wochentage.Samstag:
                        spalte.Text = "Samstag";
                        break;
                    case (int)Wochentage.Sonntag:
                        spalte.Text = "Sonntag";
                        break;
                }
                // Folge equals the weekday number, so the columns keep weekday order.
                spalte.Folge = tag;

                _kalenderspalteRepository.Create(spalte);
            }
        }

        /// <summary>
        /// Prüft, ob ein Mitarbeiter eine Wochenansicht hat.
        /// </summary>
        /// <param name="mitarbeiter">Ein Mitarbeiter.</param>
        /// <returns>Ob ein Mitarbeiter eine Wochenansicht hat.</returns>
        public bool HasKalender(Mitarbeiter mitarbeiter)
        {
            // The repository decides what counts as having a calendar.
            return _repository.HasKalender(mitarbeiter);
        }
    }
}
