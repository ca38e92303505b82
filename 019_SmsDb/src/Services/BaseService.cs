/*
 * Base of the services: keeps the connection string and hands out a fresh DataContext on each
 * call, which each caller disposes in a using block.
 */
using SmsDb.DataAccess;

namespace SmsDb.Services
{
    public abstract class BaseService
    {
        private string _connectionString { get; set; }

        public BaseService(string connectionString)
        {
            _connectionString = connectionString;
        }

        public DataContext GetContext()
        {
            return new DataContext(_connectionString);
        }
    }
}
