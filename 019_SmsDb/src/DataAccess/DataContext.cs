/*
 * Entity Framework context with one table each for Kunde and Termin rows, opened from a connection
 * string that each service passes in.
 */
using SmsDb.DataAccess.Entities;
using System.Collections.Generic;
using System.Data.Entity;
using System.Data.Entity.ModelConfiguration.Configuration;
using System.Data.Entity.ModelConfiguration.Conventions;
using System.ComponentModel.DataAnnotations.Schema;

namespace SmsDb.DataAccess
{
    public class DataContext : DbContext
    {
        public DbSet<Kunde> Kunden { get; set; }
        public DbSet<Termin> Termine { get; set; }

        protected override void OnModelCreating(DbModelBuilder modelBuilder)
        {
            // Without this convention removed, EF would look for pluralized table names; tables
            // are named exactly like their entity classes.
            modelBuilder.Conventions.Remove<PluralizingTableNameConvention>();
        }

        public DataContext(string connectionString) : base(connectionString)
        {
        }
    }
}
