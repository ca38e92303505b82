/*
 * Lists every Mandant, like IMandantRepository.GetAll.
 */
using System.Collections.Generic;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Services
{
    public interface IMandantService
    {
        IList<Mandant> GetAllMandanten();
    }
}
