/*
 * Shares one static connection string among all repositories. SetConnectionString must run before
 * GetContext, which builds a new DataContext per call for the caller to dispose.
 */
using TelteVex.DataAccess;

namespace TelteVex.Repositories
{
    public abstract class BaseRepository
    {
        private static string _connectionString { get; set; }

        public DataContext GetContext()
        {
            return new DataContext(_connectionString);
        }

        public static void SetConnectionString(string connectionString)
        {
            _connectionString = connectionString;
        }
    }
}
