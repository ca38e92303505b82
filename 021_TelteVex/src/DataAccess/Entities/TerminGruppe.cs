/*
 * Maps rows of ST_TERMIN_GRUPPE, keyed by TER_ID and TER_PAT_ID together in that order, so a row
 * is identified by an appointment id and a patient id. Each row keeps the patient's name, birth
 * date and sex and the short texts of service, staff, room and device beside their ids. There is
 * no constructor, so Modified starts at 0, the value of Modification.None.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
	[Table("ST_TERMIN_GRUPPE")]
	public class TerminGruppe
	{
		/// <summary>
		/// First part of the composite key; two rows may share this Id as long as their PatientId
		/// differs.
		/// </summary>
		[Key, Column("TER_ID", Order = 0)]
		public int Id { get; set; }
		[Column("TER_MAN_ID")]
		public int MandantId { get; set; }
		[Column("TER_STATUS")]
		public string Status { get; set; }
		[Column("TER_BEGINN")]
		public DateTime Beginn { get; set; }
		[Column("TER_ENDE")]
		public DateTime Ende { get; set; }
		[Column("TER_GRU_ID")]
		public int? GruppeId { get; set; }
		[Column("TER_GRU_NAME")]
		public string GruppeName { get; set; }
		[Column("TER_AUF_ID")]
		public int? AuftragId { get; set; }
		[Key, Column("TER_PAT_ID", Order = 1)]
		public int? PatientId { get; set; }
		[Column("TER_PAT_NACHNAME")]
		public string PatientNachname { get; set; }
		[Column("TER_PAT_VORNAME")]
		public string PatientVorname { get; set; }
		[Column("TER_PAT_GEBURTSDATUM")]
		public DateTime? PatientGeburtsdatum { get; set; }
		[Column("TER_PAT_GESCHLECHT")]
		public string PatientGeschlecht { get; set; }
		[Column("TER_LEI_ID")]
		public int? LeistungId { get; set; }
		[Column("TER_LEI_KURZ")]
		public string LeistungKurz { get; set; }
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
		[Column("TER_DELETED")]
		public int Deleted { get; set; }
		[Column("TER_ANM_ID")]
		public int? AnmeldungId { get; set; }
		[Column("TER_TIMESTAMP")]
		public DateTime Timestamp { get; set; }
		public int Modified { get; set; }
	}

}
