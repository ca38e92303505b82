/*
 * Stores one error log entry per call. It opens a new context, adds the entry, saves it at once
 * and disposes the context.
 */
using OfflineDb.DataAccess.Entities;

namespace OfflineDb.Repositories
{
    public interface IErrorLogRepository
    {
        void Create(ErrorLog errorLog);
    }

    public class ErrorLogRepository : BaseRepository, IErrorLogRepository
    {
        public void Create(ErrorLog errorLog)
        {
            using (var context = GetContext())
            {
                context.ErrorLog.Add(errorLog);

                context.SaveChanges();
            }
        }
    }
}
