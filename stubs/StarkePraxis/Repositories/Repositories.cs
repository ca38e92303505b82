// Stand-in for the repositories of the practice software "Starke Praxis": plain SQL on its
// tables PATIENT, REZEPT, REZMEMO (per client) and MANDANT (master), through one shared
// connection string.
using System;
using System.Data.SqlClient;
using StarkePraxis.DataAccess.Entities;

namespace StarkePraxis.Repositories
{
    public class BaseRepository
    {
        protected static string ConnectionString;

        public static void SetConnectionString(string connectionString)
        {
            ConnectionString = connectionString;
        }

        protected static object Scalar(string sql, params SqlParameter[] parameters)
        {
            using (var connection = new SqlConnection(ConnectionString))
            using (var command = new SqlCommand(sql, connection))
            {
                command.Parameters.AddRange(parameters);
                connection.Open();
                var result = command.ExecuteScalar();
                return result == DBNull.Value ? null : result;
            }
        }

        protected static int Execute(string sql, params SqlParameter[] parameters)
        {
            using (var connection = new SqlConnection(ConnectionString))
            using (var command = new SqlCommand(sql, connection))
            {
                command.Parameters.AddRange(parameters);
                connection.Open();
                return command.ExecuteNonQuery();
            }
        }
    }

    public class PatientRepository : BaseRepository
    {
        public int GetMaxNr()
        {
            return Convert.ToInt32(Scalar("SELECT MAX(Nr) FROM PATIENT") ?? 0);
        }

        /// <summary>The number of the patient with this name and birth date, or null.</summary>
        public int? GetNr(string name, int geburtsdatum)
        {
            var nr = Scalar("SELECT Nr FROM PATIENT WHERE Name = @name AND Geburtsdatum = @geburtsdatum",
                new SqlParameter("@name", name ?? ""), new SqlParameter("@geburtsdatum", geburtsdatum));
            return nr == null ? (int?)null : Convert.ToInt32(nr);
        }

        public void CreateOrUpdate(Patient patient)
        {
            var parameters = new Func<SqlParameter[]>(() => new[]
            {
                new SqlParameter("@nr", patient.Nr),
                new SqlParameter("@name", (object)patient.Name ?? DBNull.Value),
                new SqlParameter("@nachname", (object)patient.Nachname ?? DBNull.Value),
                new SqlParameter("@vorname", (object)patient.Vorname ?? DBNull.Value),
                new SqlParameter("@geburtsdatum", patient.Geburtsdatum),
                new SqlParameter("@guid", (object)patient.Guid ?? DBNull.Value)
            });
            if (Execute("UPDATE PATIENT SET Name = @name, Nachname = @nachname, Vorname = @vorname, Geburtsdatum = @geburtsdatum, [Guid] = @guid WHERE Nr = @nr", parameters()) == 0)
                Execute("INSERT INTO PATIENT (Nr, Name, Nachname, Vorname, Geburtsdatum, [Guid]) VALUES (@nr, @name, @nachname, @vorname, @geburtsdatum, @guid)", parameters());
        }
    }

    public class RezeptRepository : BaseRepository
    {
        public int CountByPatient(int patientNr)
        {
            return Convert.ToInt32(Scalar("SELECT COUNT(*) FROM REZEPT WHERE PatNr = @nr", new SqlParameter("@nr", patientNr)));
        }
    }

    public class RezmemoRepository : BaseRepository
    {
        public int CountByPatient(int patientNr)
        {
            return Convert.ToInt32(Scalar("SELECT COUNT(*) FROM REZMEMO WHERE PatNr = @nr", new SqlParameter("@nr", patientNr)));
        }
    }

    public class MandantRepository : BaseRepository
    {
        public Mandant GetByIK(string ik)
        {
            using (var connection = new SqlConnection(ConnectionString))
            using (var command = new SqlCommand("SELECT IK, DataSource, InitialCatalog, UserId, Password FROM MANDANT WHERE IK = @ik", connection))
            {
                command.Parameters.AddWithValue("@ik", ik ?? "");
                connection.Open();
                using (var reader = command.ExecuteReader())
                {
                    if (!reader.Read()) return null;
                    return new Mandant
                    {
                        IK = reader[0] as string,
                        DataSource = reader[1] as string,
                        InitialCatalog = reader[2] as string,
                        UserId = reader[3] as string,
                        Password = reader[4] as string
                    };
                }
            }
        }
    }
}
