using TelteVex.DataAccess.Entities;
using TelteVex.Repositories;
using System.Collections.Generic;

namespace TelteVex.Services
{
    /// <summary>
    /// Service für Mandanten.
    /// </summary>
    public class MandantService : IMandantService
    {
        /// <summary>
        /// Das Mandant-Repository.
        /// </summary>
        private readonly IMandantRepository _repository;

        /// <summary>
        /// Erzeugt eine neue Instanz von MandantService.
        /// </summary>
        /// <param name="repository">
        /// Das verwendete Mandant-Repository.
        /// </param>
        public MandantService(IMandantRepository repository)
        {
            _repository = repository;
        }

        /// <summary>
        /// Liefert alle Mandanten in alphabetischer Reihenfolge 
        /// nach der Kurzbezeichnung.
        /// </summary>
        /// <returns>
        /// Alle Mandanten.
        /// </returns>
        public IList<Mandant> GetAllMandanten()
        {
            return _repository.GetAll();
        }
    }
}
