/*
 * Entity Framework 6 context that exposes one DbSet per entity table and wraps eight stored
 * procedures as typed methods. OnModelCreating runs when EF first builds the model for this
 * context type. It drops plural table names and registers every [Function]-marked method of this
 * class through the EntityFramework.Functions convention, so the names passed to ExecuteFunction
 * resolve. Each wrapper packs its arguments into ObjectParameters and runs the procedure through
 * the underlying ObjectContext; these calls do not save pending entity changes. All commands
 * issued through one instance share the 180-second timeout set in the constructor.
 */
using System;
using System.Data.Entity;
using System.Data.Entity.Infrastructure;
using EntityFramework.Functions;
using TelteVex.DataAccess.Entities;
using TelteVex.Helpers;

namespace TelteVex.DataAccess
{
    /// <summary>
    /// class DataContext
    /// </summary>
    public class DataContext : DbContext
    {
        #region properties

        /// <summary>
        /// Each element type is an entity class; with pluralization removed, EF maps it to a table
        /// named exactly like the class (Adresse, not Adressen) unless the entity configures its
        /// own table name.
        /// </summary>
        public DbSet<Adresse> Adressen { get; set; }
        public DbSet<Anmeldung> Anmeldungen { get; set; }
        public DbSet<Auftrag> Auftraege { get; set; }
        public DbSet<AuftragLeistung> AuftragLeistungen { get; set; }
        public DbSet<Auswahl> Auswahl { get; set; }
        public DbSet<Benutzer> Benutzer { get; set; }
        public DbSet<Geraet> Geraete { get; set; }
        public DbSet<Geraetegruppe> Geraetegruppen { get; set; }
        public DbSet<GeraetGeraetegruppe> GeraetGeraetegruppen { get; set; }
        public DbSet<Gruppe> Gruppen { get; set; }
        public DbSet<GruppePatient> GruppePatienten { get; set; }
        public DbSet<Kalender> Kalender { get; set; }
        public DbSet<Kalenderspalte> Kalenderspalten { get; set; }
        public DbSet<Leistung> Leistungen { get; set; }
        public DbSet<LeistungGeraet> LeistungGeraete { get; set; }
        public DbSet<LeistungMitarbeiter> LeistungMitarbeiter { get; set; }
        public DbSet<LeistungRaum> LeistungRaeume { get; set; }
        public DbSet<Leistungsgruppe> Leistungsgruppen { get; set; }
        public DbSet<LeistungsgruppeLeistung> LeistungsgruppeLeistungen { get; set; }
        public DbSet<Mandant> Mandanten { get; set; }
        public DbSet<Mitarbeiter> Mitarbeiter { get; set; }
        public DbSet<PatientAdresse> PatientAdressen { get; set; }
        public DbSet<PatientMandant> PatientMandanten { get; set; }
        public DbSet<Patient> Patienten { get; set; }
        public DbSet<Plan> Plaene { get; set; }
        public DbSet<Raum> Raeume { get; set; }
        public DbSet<Raumgruppe> Raumgruppen { get; set; }
        public DbSet<RaumRaumgruppe> RaumRaumgruppen { get; set; }
        public DbSet<Serie> Serien { get; set; }
        public DbSet<Tarif> Tarife { get; set; }
        public DbSet<TarifLeistung> TarifLeistungen { get; set; }
        public DbSet<Termin> Termine { get; set; }
        public DbSet<TerminGruppe> TermineGruppe { get; set; }
        public DbSet<TerminInit> TermineInit { get; set; }

        #endregion

        protected override void OnModelCreating(DbModelBuilder modelBuilder)
        {
            // EF6 would otherwise pluralize class names with English rules (Adresse becomes
            // Adresses), so the table names would no longer equal the class names.
            modelBuilder.Conventions.Remove<System.Data.Entity.ModelConfiguration.Conventions.PluralizingTableNameConvention>();
            // Registers the [Function] methods of DataContext as store functions in the model;
            // without this, ExecuteFunction cannot resolve PRC_ANONYMIZE_PATIENT or the other
            // procedure names and fails.
            modelBuilder.Conventions.Add(new FunctionConvention<DataContext>());
        }


        /// <summary>
        /// The string goes to DbContext unchanged. CommandTimeout counts seconds, so queries,
        /// SaveChanges and the procedure calls below may run up to three minutes before they are
        /// aborted.
        /// </summary>
        public DataContext(string connectionString)
            : base(connectionString)
        {
            ((IObjectContextAdapter)this).ObjectContext.CommandTimeout = 180;
        }



        #region stored procedures

        /// <summary>
        /// The attribute's name and schema must match a procedure that exists in the database, and
        /// they are also the name ExecuteFunction uses below, so both change together.
        /// </summary>
        [Function(FunctionType.StoredProcedure, Constants.PRC_ANONYMIZE_PATIENT, Schema = Constants.dbo)]
        public int prcAnonymizePatient(string benutzerKurz, DateTime anmeldungZeit, int patientId)
        {
            // The (name, value) constructor takes the parameter type from the value, so
            // benutzerKurz must not be null here; nullable arguments use the typed form shown in
            // prcInsertTerminProtokoll.
            var benKurz = new System.Data.Entity.Core.Objects.ObjectParameter("ben_kurz", benutzerKurz);
            var anmZeit = new System.Data.Entity.Core.Objects.ObjectParameter("anm_zeit", anmeldungZeit);
            var id = new System.Data.Entity.Core.Objects.ObjectParameter("id", patientId);
            // Returns the affected-row count that ExecuteFunction reports, not a result set.
            return this.ObjectContext().ExecuteFunction(Constants.PRC_ANONYMIZE_PATIENT, benKurz, anmZeit, id);
        }

        /// <summary>
        /// ger_id is the only argument the caller passes as a ready-made ObjectParameter. Because
        /// the caller keeps that reference, it can read ger_id.Value after the call if the
        /// procedure writes a value back. The Parameter attribute declares it to the convention as
        /// an int, since the ObjectParameter type says nothing about the value it holds.
        /// </summary>
        [Function(FunctionType.StoredProcedure, Constants.PRC_GET_TERMIN_GERAET, Schema = Constants.dbo)]
        public int prcGetTerminGeraet(int anmeldungId, DateTime beginn, DateTime ende, int leistungId, int geraetegruppeId, [Parameter(DbType = "int", ClrType = typeof(int))] System.Data.Entity.Core.Objects.ObjectParameter ger_id, int newGeraetId, bool init, int gesamtdauer)
        {
            // Every argument built here is a non-nullable value type, so each parameter's type
            // follows from its value and no DBNull handling is needed.
            var anmId = new System.Data.Entity.Core.Objects.ObjectParameter("anm_id", anmeldungId);
            var beg = new System.Data.Entity.Core.Objects.ObjectParameter("beginn", beginn);
            var end = new System.Data.Entity.Core.Objects.ObjectParameter("ende", ende);
            var leiId = new System.Data.Entity.Core.Objects.ObjectParameter("lei_id", leistungId);
            var ggrId = new System.Data.Entity.Core.Objects.ObjectParameter("ggr_id", geraetegruppeId);
            var newGerId = new System.Data.Entity.Core.Objects.ObjectParameter("new_ger_id", newGeraetId);
            var ini = new System.Data.Entity.Core.Objects.ObjectParameter("init", init);
            var gesDau = new System.Data.Entity.Core.Objects.ObjectParameter("gesamtdauer", gesamtdauer);
            // ger_id is forwarded exactly as received, so its name, type and value are whatever
            // the caller set; the other eight parameters are built fresh on each call.
            return this.ObjectContext().ExecuteFunction(Constants.PRC_GET_TERMIN_GERAET, anmId, beg, end, leiId, ggrId, ger_id, newGerId, ini, gesDau);
        }

        /// <summary>
        /// Mirrors prcGetTerminGeraet, with Raum, raumgruppe and rau_id in place of Geraet,
        /// geraetegruppe and ger_id; the caller-supplied rau_id is read back the same way through
        /// its Value.
        /// </summary>
        [Function(FunctionType.StoredProcedure, Constants.PRC_GET_TERMIN_RAUM, Schema = Constants.dbo)]
        public int prcGetTerminRaum(int anmeldungId, DateTime beginn, DateTime ende, int leistungId, int raumgruppeId, [Parameter(DbType = "int", ClrType = typeof(int))] System.Data.Entity.Core.Objects.ObjectParameter rau_id, int newRaumId, bool init, int gesamtdauer)
        {
            var anmId = new System.Data.Entity.Core.Objects.ObjectParameter("anm_id", anmeldungId);
            var beg = new System.Data.Entity.Core.Objects.ObjectParameter("beginn", beginn);
            var end = new System.Data.Entity.Core.Objects.ObjectParameter("ende", ende);
            var leiId = new System.Data.Entity.Core.Objects.ObjectParameter("lei_id", leistungId);
            var rgrId = new System.Data.Entity.Core.Objects.ObjectParameter("rgr_id", raumgruppeId);
            var newRauId = new System.Data.Entity.Core.Objects.ObjectParameter("new_rau_id", newRaumId);
            var ini = new System.Data.Entity.Core.Objects.ObjectParameter("init", init);
            var gesDau = new System.Data.Entity.Core.Objects.ObjectParameter("gesamtdauer", gesamtdauer);
            return this.ObjectContext().ExecuteFunction(Constants.PRC_GET_TERMIN_RAUM, anmId, beg, end, leiId, rgrId, rau_id, newRauId, ini, gesDau);
        }

        /// <summary>
        /// delete defaults to true, so a caller that omits it always sends delete = true; it must
        /// pass false explicitly to send false.
        /// </summary>
        [Function(FunctionType.StoredProcedure, Constants.PRC_INIT_GERAET_TAG, Schema = Constants.dbo)]
        public int prcInitGeraetTag(int geraetId, DateTime datum, bool delete = true)
        {
            var gerId = new System.Data.Entity.Core.Objects.ObjectParameter("ger_id", geraetId);
            var dat = new System.Data.Entity.Core.Objects.ObjectParameter("datum", datum);
            var del = new System.Data.Entity.Core.Objects.ObjectParameter("delete", delete);
            return this.ObjectContext().ExecuteFunction(Constants.PRC_INIT_GERAET_TAG, gerId, dat, del);
        }

        /// <summary>
        /// Same shape as prcInitGeraetTag, keyed by mit_id; delete again defaults to true.
        /// </summary>
        [Function(FunctionType.StoredProcedure, Constants.PRC_INIT_MITARBEITER_TAG, Schema = Constants.dbo)]
        public int prcInitMitarbeiterTag(int mitarbeiterId, DateTime datum, bool delete = true)
        {
            var mitId = new System.Data.Entity.Core.Objects.ObjectParameter("mit_id", mitarbeiterId);
            var dat = new System.Data.Entity.Core.Objects.ObjectParameter("datum", datum);
            var del = new System.Data.Entity.Core.Objects.ObjectParameter("delete", delete);
            return this.ObjectContext().ExecuteFunction(Constants.PRC_INIT_MITARBEITER_TAG, mitId, dat, del);
        }

        /// <summary>
        /// Same shape as prcInitGeraetTag, keyed by rau_id; delete again defaults to true.
        /// </summary>
        [Function(FunctionType.StoredProcedure, Constants.PRC_INIT_RAUM_TAG, Schema = Constants.dbo)]
        public int prcInitRaumTag(int raumId, DateTime datum, bool delete = true)
        {
            var rauId = new System.Data.Entity.Core.Objects.ObjectParameter("rau_id", raumId);
            var dat = new System.Data.Entity.Core.Objects.ObjectParameter("datum", datum);
            var del = new System.Data.Entity.Core.Objects.ObjectParameter("delete", delete);
            return this.ObjectContext().ExecuteFunction(Constants.PRC_INIT_RAUM_TAG, rauId, dat, del);
        }

        /// <summary>
        /// Mitschreiben eines <see cref="Termin"/>
        /// </summary>
        /// <param name="benutzerKurz">Benutzerkurz, <c>NULL</c> = unbekannt</param>
        /// <param name="anmeldungZeit">Zeitpunkt der Anmeldung</param>
        /// <param name="id">Id des Termins</param>
        /// <param name="flags"><c>1</c> = neu, <c>2</c> = weg, <c>4</c> = geändert</param>
        /// <param name="mandantId">Id des Mandanten, <c>NULL</c> = unbekannt</param>
        /// <param name="status">Serienstatus</param>
        /// <param name="typ">Terminart</param>
        /// <param name="beginn">Beginn des Termins</param>
        /// <param name="dauer">Dauer des Termins in Minuten</param>
        /// <param name="auftragId">Id des Auftrags<c>NULL</c> = unbekannt</param>
        /// <param name="patientId">Id des Patienten, <c>NULL</c> = unbekannt</param>
        /// <param name="gruppeId">Id der Gruppe, <c>NULL</c> = unbekannt</param>
        /// <param name="leistungsgruppeId">Id der Leistungsgruppe, <c>NULL</c> = unbekannt</param>
        /// <param name="leistungId">Id der Leistung, <c>NULL</c> = unbekannt</param>
        /// <param name="mitarbeiterId">Id des Mitarbeiters, <c>NULL</c> = unbekannt</param>
        /// <param name="raumId">Id des Raums, <c>NULL</c> = unbekannt</param>
        /// <param name="geraetId">Id des Geräts, <c>NULL</c> = unbekannt</param>
        /// <param name="serieId">Id der Serie, <c>NULL</c> = unbekannt</param>
        /// <param name="pHausbesuch">Flag ob Hausbesuch, <c>NULL</c> = unbekannt</param>
        /// <returns>Anzahl der eingefügten Datensätze</returns>
        [Function(FunctionType.StoredProcedure, Constants.PRC_INSERT_TERMIN_PROTOKOLL, Schema = Constants.dbo)]
        public int prcInsertTerminProtokoll(string benutzerKurz, System.DateTime anmeldungZeit, int id, int flags, int? mandantId, string status, int typ, System.DateTime beginn, int dauer, int? auftragId, int? patientId, int? gruppeId, int? leistungsgruppeId, int? leistungId, int? mitarbeiterId, int? raumId, int? geraetId, int? serieId, bool? pHausbesuch, bool? pActive)
        {
            var benKurz = new System.Data.Entity.Core.Objects.ObjectParameter("ben_kurz", benutzerKurz);
            var anmZeit = new System.Data.Entity.Core.Objects.ObjectParameter("anm_zeit", anmeldungZeit);
            var i = new System.Data.Entity.Core.Objects.ObjectParameter("id", id);
            var flgs = new System.Data.Entity.Core.Objects.ObjectParameter("flags", flags);
            // Nullable ids use the (name, type) constructor and then set Value, because a null
            // value would give the parameter no type; a missing id becomes DBNull.Value. Example:
            // mandantId = null sends man_id as an int parameter holding DBNull, and mandantId = 7
            // sends 7.
            var manId = new System.Data.Entity.Core.Objects.ObjectParameter("man_id", typeof(int)) { Value = mandantId ?? (object)System.DBNull.Value };
            // status uses the (name, value) form, so it must be a non-null string.
            var sts = new System.Data.Entity.Core.Objects.ObjectParameter("status", status);
            var t = new System.Data.Entity.Core.Objects.ObjectParameter("typ", typ);
            var beg = new System.Data.Entity.Core.Objects.ObjectParameter("beginn", beginn);
            var dau = new System.Data.Entity.Core.Objects.ObjectParameter("dauer", dauer);
            var aufId = new System.Data.Entity.Core.Objects.ObjectParameter("auf_id", typeof(int)) { Value = auftragId ?? (object)System.DBNull.Value };
            var patId = new System.Data.Entity.Core.Objects.ObjectParameter("pat_id", typeof(int)) { Value = patientId ?? (object)System.DBNull.Value };
            var gruId = new System.Data.Entity.Core.Objects.ObjectParameter("gru_id", typeof(int)) { Value = gruppeId ?? (object)System.DBNull.Value };
            var lgrId = new System.Data.Entity.Core.Objects.ObjectParameter("lgr_id", typeof(int)) { Value = leistungsgruppeId ?? (object)System.DBNull.Value };
            var leiId = new System.Data.Entity.Core.Objects.ObjectParameter("lei_id", typeof(int)) { Value = leistungId ?? (object)System.DBNull.Value };
            var mitId = new System.Data.Entity.Core.Objects.ObjectParameter("mit_id", typeof(int)) { Value = mitarbeiterId ?? (object)System.DBNull.Value };
            var rauId = new System.Data.Entity.Core.Objects.ObjectParameter("rau_id", typeof(int)) { Value = raumId ?? (object)System.DBNull.Value };
            var gerId = new System.Data.Entity.Core.Objects.ObjectParameter("ger_id", typeof(int)) { Value = geraetId ?? (object)System.DBNull.Value };
            var serId = new System.Data.Entity.Core.Objects.ObjectParameter("ser_id", typeof(int)) { Value = serieId ?? (object)System.DBNull.Value };
            // The two nullable flags follow the same DBNull pattern, typed as bool.
            var haus = new System.Data.Entity.Core.Objects.ObjectParameter("hausbesuch", typeof(bool)) { Value = pHausbesuch ?? (object)System.DBNull.Value };
            var act = new System.Data.Entity.Core.Objects.ObjectParameter("active", typeof(bool)) { Value = pActive ?? (object)System.DBNull.Value };
            // Twenty parameters, in the same order as the method's arguments. A new argument has
            // to be added both to the method signature, which the convention reads, and to this
            // call.
            return this.ObjectContext().ExecuteFunction(Constants.PRC_INSERT_TERMIN_PROTOKOLL, benKurz, anmZeit, i, flgs, manId, sts, t, beg, dau, aufId, patId, gruId, lgrId, leiId, mitId, rauId, gerId, serId, haus, act);
        }

        /// <summary>
        /// einen Auftrag neu kalkulieren
        /// </summary>
        /// <param name="anmeldungId">derzeit aktive Anmeldung</param>
        /// <param name="auftragId">Id des Auftrags</param>
        /// <returns>Anzahl der geänderten Sätze in df_TERMINE</returns>
        [Function(FunctionType.StoredProcedure, Constants.PRC_RECALC_AUFTRAG, Schema = Constants.dbo)]
        public int prcRecalcAuftrag(int anmeldungId, int auftragId)
        {
            // The active login id is sent as anm_id alongside the order id; the result is the
            // affected-row count that ExecuteFunction reports.
            var anmId = new System.Data.Entity.Core.Objects.ObjectParameter("anm_id", anmeldungId);
            var id = new System.Data.Entity.Core.Objects.ObjectParameter("id", auftragId);
            return this.ObjectContext().ExecuteFunction(Constants.PRC_RECALC_AUFTRAG, anmId, id);
        }

        #endregion
    }
}
