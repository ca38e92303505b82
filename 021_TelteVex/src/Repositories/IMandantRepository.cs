/*
 * Lists every Mandant record through its single method GetAll.
 */
using System.Collections.Generic;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface IMandantRepository
    {
        IList<Mandant> GetAll();
    }
}
