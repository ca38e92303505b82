/*
 * Entity Framework context that exposes the lookup tables and the error log as sets. Each instance
 * opens its own connection from the connection string passed to its constructor.
 */
using OfflineDb.DataAccess.Entities;
using OfflineDb.DataAccess.Entities.Lookups;
using System.Data.Entity;

namespace OfflineDb.DataAccess
{
    public class DataContext : DbContext
    {
        #region Lookups

        public DbSet<AppointmentStatus> AppointmentStatuses { get; set; }

        public DbSet<ContentType> ContentTypes { get; set; }
        public DbSet<DocumentationCategory> DocumentationCategories { get; set; }

        public DbSet<ErrorLog> ErrorLog { get; set; }

        public DbSet<MailType> MailTypes { get; set; }

        public DbSet<PhoneType> PhoneTypes { get; set; }
        public DbSet<ResourceType> ResourceTypes { get; set; }

        #endregion

        protected override void OnModelCreating(DbModelBuilder modelBuilder)
        {
            // Without this line, Entity Framework would store ContentType in a table named
            // ContentTypes. Removing the convention keeps each table name equal to its class name.
            modelBuilder.Conventions.Remove<System.Data.Entity.ModelConfiguration.Conventions.PluralizingTableNameConvention>();
        }

        /// <summary>
        /// The string goes unchanged to the DbContext base, which accepts a full connection string
        /// or a name.
        /// </summary>
        public DataContext(string connectionString) : base(connectionString)
        {

        }
    }
}
