/*
 * Service layer for error logging that hands each entry straight to the injected repository.
 */
using OfflineDb.DataAccess.Entities;
using OfflineDb.Repositories;

namespace OfflineDb.Services
{
    public interface IErrorLogService
    {
        void Create(ErrorLog errorLog);
    }

    public class ErrorLogService : IErrorLogService
    {
        private readonly IErrorLogRepository _repository;

        public ErrorLogService(IErrorLogRepository repository)
        {
            _repository = repository;
        }

        /// <summary>
        /// This method adds no checks and catches nothing. A null entry or a failed save reaches
        /// the caller through the repository.
        /// </summary>
        public void Create(ErrorLog errorLog)
        {
            _repository.Create(errorLog);
        }
    }
}
