/*
 * Gives each repository a new DataContext on every call. All of them share one static connection
 * string.
 */
using OfflineDb.DataAccess;

namespace OfflineDb.Repositories
{
    public abstract class BaseRepository
    {
        public DataContext GetContext()
        {
            return new DataContext(_connectionString);
        }

        /// <summary>
        /// Static, so one value serves every repository. The last call to SetConnectionString wins.
        /// </summary>
        private static string _connectionString { get; set; }

        public static void SetConnectionString(string connectionString)
        {
            _connectionString = connectionString;
        }
    }
}
