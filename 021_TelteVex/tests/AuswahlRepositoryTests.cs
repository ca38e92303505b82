/*
 * Creates a database of its own for this run, adds a settings table with two rows of the group
 * Global and reads one row back through the repository by group and name. The test then checks the
 * row's value, its boolean reading, and that a name with no row gives null.
 */
using System;
using System.Data.SqlClient;
using TelteVex.DataAccess.Entities;
using TelteVex.Repositories;
using Xunit;

namespace TelteVex.Tests
{
    /// <summary>
    /// Runs against the SQL Server stand-in (stubs/SqlServer) on 127.0.0.1,1433, which CI starts
    /// before the tests. The scratch table is PostgreSQL DDL, as the stand-in's README asks.
    /// </summary>
    public class AuswahlRepositoryTests
    {
        [Fact]
        public void DataContextReadsTable()
        {
            // Eight hex digits of a new GUID give each run its own catalog name, so runs don't
            // share a database.
            var catalog = "teltevex_" + Guid.NewGuid().ToString("N").Substring(0, 8);
            var server = "Data Source=127.0.0.1,1433;User Id=sa;Password=test;Initial Catalog=";
            // The new catalog is created from master because it can't be the initial catalog
            // before it exists.
            using (var master = new SqlConnection(server + "master"))
            {
                master.Open();
                new SqlCommand("CREATE DATABASE [" + catalog + "]", master).ExecuteNonQuery();
            }
            using (var c = new SqlConnection(server + catalog))
            {
                c.Open();
                new SqlCommand("create table ST_AUSWAHL (AUS_ID serial primary key, AUS_TYP int, AUS_GRUPPE varchar(100), AUS_FOLGE int, " +
                               "AUS_NAME varchar(100), AUS_WERT varchar(1000), AUS_TEXT text, AUS_ANM_ID int, AUS_TIMESTAMP timestamp(3) default localtimestamp);" +
                               "insert into ST_AUSWAHL (AUS_TYP, AUS_GRUPPE, AUS_FOLGE, AUS_NAME, AUS_WERT) values (0, 'Global', 0, 'OnlineUpdate', 'True'), (0, 'Global', 1, 'Terminliste', 'Liste');", c).ExecuteNonQuery();
            }

            // The connection string is static on BaseRepository, so it must be set before the
            // repository reads anything.
            BaseRepository.SetConnectionString(server + catalog);
            Auswahl auswahl = new AuswahlRepository(new Anmeldung()).GetByName("Global", "OnlineUpdate");

            Assert.Equal("True", auswahl.Wert);
            Assert.True(auswahl.ToBoolean());
            // A missing name yields null rather than an exception.
            Assert.Null(new AuswahlRepository(new Anmeldung()).GetByName("Global", "Fehlt"));
        }
    }
}
