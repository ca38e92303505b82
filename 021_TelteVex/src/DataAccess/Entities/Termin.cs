/*
 * Maps appointment data to objects with data annotations: Termin for rows of ST_TERMIN and
 * TerminInit for rows of ST_TERMIN_INIT. Termin keeps an appointment's times and, beside each
 * linked id, its own stored name or short text, plus sync columns and a Modified state holding
 * Modification values. A new Termin starts with NoTrigger 0 and Modified None, and DeepClone
 * builds an independent copy that keeps the same key.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
	/// <summary>
	/// Properties below without a Column attribute get no TER_ column name, so their mapping falls
	/// back to the property name.
	/// </summary>
	[Table("ST_TERMIN")]
	public class Termin
	{
		/// <summary>
		/// Sets NoTrigger to 0 and Modified to Modification.None, which is 0, so a new Termin
		/// counts as unchanged; an object initializer, as in DeepClone, runs after this and
		/// overwrites both.
		/// </summary>
		public Termin()
		{
			NoTrigger = 0;
			Modified = (int)Modification.None;
		}
		/// <summary>
		/// Filled by the database on insert; a Termin built in code holds 0 here until then.
		/// </summary>
		[DatabaseGenerated(DatabaseGeneratedOption.Identity)]
		[Key]
		[Column("TER_ID")]
		public int Id { get; set; }
        [Column("TER_GUID")]
        public Guid? TerminId { get; set; }
        [Column("TER_ATGUID")]
		public Guid AppointmentTaskId { get; set; }
		[Column("TER_TEXT")]
		public string Text { get; set; }
		[Column("TER_STATUS")]
		public string Status { get; set; }
		[Column("TER_TYP")]
		public int Typ { get; set; }
		/// <summary>
		/// Beginn, Ende and Dauer are three separate columns and nothing in this class keeps them
		/// in step, so code that moves or stretches an appointment has to set all three.
		/// </summary>
		[Column("TER_BEGINN")]
		public DateTime Beginn { get; set; }
		[Column("TER_ENDE")]
		public DateTime Ende { get; set; }
		[Column("TER_DAUER")]
		public int Dauer { get; set; }
		[Column("TER_AUF_ID")]
		public int? AuftragId { get; set; }
		[Column("TER_AUF_NUMMER")]
		public string AuftragNummer { get; set; }
		[Column("TER_AUF_ANZAHL")]
		public int? AuftragAnzahl { get; set; }
		[Column("TER_AUF_COUNT")]
		public int? AuftragCount { get; set; }
		[Column("TER_NUMMER")]
		public int? Nummer { get; set; }
		/// <summary>
		/// Patient name, birth date and sex sit in their own columns beside PatientId, as do the
		/// names or short texts of group, service, staff, room and device beside their ids; this
		/// class never derives them from the linked record, so each keeps whatever was last
		/// written.
		/// </summary>
		[Column("TER_PAT_ID")]
		public int? PatientId { get; set; }
		[Column("TER_PAT_NACHNAME")]
		public string PatientNachname { get; set; }
		[Column("TER_PAT_VORNAME")]
		public string PatientVorname { get; set; }
		[Column("TER_PAT_GEBURTSDATUM")]
		public DateTime? PatientGeburtsdatum { get; set; }
		[Column("TER_PAT_GESCHLECHT")]
		public string PatientGeschlecht { get; set; }
		[Column("TER_GRU_ID")]
		public int? GruppeId { get; set; }
		[Column("TER_GRU_NAME")]
		public string GruppeName { get; set; }
		[Column("TER_LEI_ID")]
		public int? LeistungId { get; set; }
		[Column("TER_LEI_KURZ")]
		public string LeistungKurz { get; set; }
		[Column("TER_LGR_ID")]
		public int? LeistungsgruppeId { get; set; }
		[Column("TER_LGR_KURZ")]
		public string LeistungsgruppeKurz { get; set; }
		[Column("TER_LEI_FARBE")]
		public int? Farbe { get; set; }
		[Column("TER_MIT_ID")]
		public int? MitarbeiterId { get; set; }
		[Column("TER_MIT_KURZ")]
		public string MitarbeiterKurz { get; set; }
		[Column("TER_RAU_ID")]
		public int? RaumId { get; set; }
		[Column("TER_RAU_KURZ")]
		public string RaumKurz { get; set; }
		[Column("TER_GER_ID")]
		public int? GeraetId { get; set; }
		[Column("TER_GER_KURZ")]
		public string GeraetKurz { get; set; }
		[Column("TER_SER_ID")]
		public int? SerieId { get; set; }
		[Column("TER_VORBEREITUNG")]
		public bool? Vorbereitung { get; set; }
		[Column("TER_NACHBEREITUNG")]
		public bool? Nachbereitung { get; set; }
		[Column("TER_HAUSBESUCH")]
		public bool? Hausbesuch { get; set; }
		[Column("TER_VIDEOBEHANDLUNG")]
		public bool? Videobehandlung { get; set; }
		[Column("TER_SMS")]
		public int? Sms { get; set; }
		[Column("TER_DELETED")]
		public int Deleted { get; set; }
		[Column("TER_BEN_ID")]
		public int? BenutzerId { get; set; }
		[Column("TER_BEN_KURZ")]
		public string BenutzerKurz { get; set; }
		[Column("TER_ANM_ID")]
		public int? AnmeldungId { get; set; }
		[Column("TER_TIMESTAMP")]
		public DateTime Timestamp { get; set; }
		[Column("TER_NOTRIGGER")]
		public int? NoTrigger { get; set; }
		[Column("TER_TEMP")]
		public bool Temp { get; set; }
		[Column("TER_PASSIV")]
		public bool? Passiv { get; set; }
		public int? AppointmentId { get; set; }
		public int? ContactId { get; set; }
		public int? ResourceId { get; set; }
		public int? TaskId { get; set; }
		public int? RecurrenceId { get; set; }
		[Column("RecurrenceException")]
		public bool? IsRecurrenceException { get; set; }
		/// <summary>
		/// Stored as a nullable int; the SyncStatus enum in TelteVex.DataAccess has members 0
		/// (None) to 4 (Ignored) under the same name.
		/// </summary>
		[Column("TER_SYNC_STATUS")]
		public int? SyncStatus { get; set; }
		[Column("TER_SYNC_SENT")]
		public DateTime? SyncSent { get; set; }
		[Column("TER_SYNC_RECEIVED")]
		public DateTime? SyncReceived { get; set; }
		/// <summary>
		/// Holds a Modification value cast to int, as the constructor does; the enum has negative
		/// members (SetError -3, SetNone -2, Error -1) and aliases such as New, Add and Modified
		/// for Create, so several names store the same number, 1 in that case.
		/// </summary>
		public int Modified { get; set; }

        /// <summary>
        /// Copies every property into a new Termin; each is a string, Guid, DateTime, number or
        /// bool, nullable or not, so the copy shares no changeable state with its source, and a
        /// property added to the class must be added here too or the copy keeps its default.
        /// </summary>
        public static Termin DeepClone(Termin termin)
        {
            // A null source gives a null copy instead of an exception.
            if (termin == null)
            {
                return null;
            }
            // Id and TerminId are copied too, so the clone names the same row as its source rather
            // than a new one.
            return new Termin
            {
                Id = termin.Id,
                TerminId = termin.TerminId,
                AppointmentTaskId = termin.AppointmentTaskId,
                Text = termin.Text,
                Status = termin.Status,
                Typ = termin.Typ,
                Beginn = termin.Beginn,
                Ende = termin.Ende,
                Dauer = termin.Dauer,
                AuftragId = termin.AuftragId,
                AuftragNummer = termin.AuftragNummer,
                AuftragAnzahl = termin.AuftragAnzahl,
                AuftragCount = termin.AuftragCount,
                Nummer = termin.Nummer,
                PatientId = termin.PatientId,
                PatientNachname = termin.PatientNachname,
                PatientVorname = termin.PatientVorname,
                PatientGeburtsdatum = termin.PatientGeburtsdatum,
                PatientGeschlecht = termin.PatientGeschlecht,
                GruppeId = termin.GruppeId,
                GruppeName = termin.GruppeName,
                LeistungId = termin.LeistungId,
                LeistungKurz = termin.LeistungKurz,
                LeistungsgruppeId = termin.LeistungsgruppeId,
                LeistungsgruppeKurz = termin.LeistungsgruppeKurz,
                Farbe = termin.Farbe,
                MitarbeiterId = termin.MitarbeiterId,
                MitarbeiterKurz = termin.MitarbeiterKurz,
                RaumId = termin.RaumId,
                RaumKurz = termin.RaumKurz,
                GeraetId = termin.GeraetId,
                GeraetKurz = termin.GeraetKurz,
                SerieId = termin.SerieId,
                Vorbereitung = termin.Vorbereitung,
                Nachbereitung = termin.Nachbereitung,
                Hausbesuch = termin.Hausbesuch,
                Videobehandlung = termin.Videobehandlung,
                Sms = termin.Sms,
                Deleted = termin.Deleted,
                BenutzerId = termin.BenutzerId,
                BenutzerKurz = termin.BenutzerKurz,
                AnmeldungId = termin.AnmeldungId,
                Timestamp = termin.Timestamp,
                NoTrigger = termin.NoTrigger,
                Temp = termin.Temp,
                Passiv = termin.Passiv,
                AppointmentId = termin.AppointmentId,
                ContactId = termin.ContactId,
                ResourceId = termin.ResourceId,
                TaskId = termin.TaskId,
                RecurrenceId = termin.RecurrenceId,
                IsRecurrenceException = termin.IsRecurrenceException,
                SyncStatus = termin.SyncStatus,
                SyncSent = termin.SyncSent,
                SyncReceived = termin.SyncReceived,
                Modified = termin.Modified
            };
        }
    }

    /// <summary>
    /// Separate table with its own key TER_KEY; unlike in Termin, its staff, room and device ids
    /// are not nullable, so an unset one reads as 0.
    /// </summary>
    [Table("ST_TERMIN_INIT")]
    public class TerminInit
    {
        [Key]
        [Column("TER_KEY")]
        public int Key { get; set; }
        [Column("TER_BEGINN")]
        public DateTime Beginn { get; set; }
        [Column("TER_ENDE")]
        public DateTime Ende { get; set; }
        [Column("TER_MIT_ID")]
        public int MitarbeiterId { get; set; }
        [Column("TER_RAU_ID")]
        public int RaumId { get; set; }
        [Column("TER_GER_ID")]
        public int GeraetId { get; set; }
        [Column("TER_FREI")]
        public int Frei { get; set; }
    }
}
