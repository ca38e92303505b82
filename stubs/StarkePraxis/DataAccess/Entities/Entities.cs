// Stand-in for the entities of the practice software "Starke Praxis": a patient (table PATIENT)
// and a client's database (table MANDANT of the master database).
using System;

namespace StarkePraxis.DataAccess.Entities
{
    public class Patient
    {
        public int Nr { get; set; }
        public string Name { get; set; }
        public string Nachname { get; set; }
        public string Vorname { get; set; }
        /// <summary>Clarion day number.</summary>
        public int Geburtsdatum { get; set; }
        public Guid? Guid { get; set; }
    }

    public class Mandant
    {
        public string IK { get; set; }
        public string DataSource { get; set; }
        public string InitialCatalog { get; set; }
        public string UserId { get; set; }
        public string Password { get; set; }
    }
}
