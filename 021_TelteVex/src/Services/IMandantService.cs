using TelteVex.DataAccess.Entities;
using System.Collections.Generic;

namespace TelteVex.Services
{
    /// <summary>
    /// Service-Interface für Mandanten.
    /// </summary>
    public interface IMandantService
    {
        /// <summary>
        /// Liefert alle Mandanten in alphabetischer Reihenfolge 
        /// nach der Kurzbezeichnung.
        /// </summary>
        /// <returns>
        /// Alle Mandanten.
        /// </returns>
        IList<Mandant> GetAllMandanten();
    }
}
