/*
 * Returns every Mandant row whose Status is "A", using a context from GetContext that is disposed
 * once the list has been materialized.
 */
#region using

using MoreLinq;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using System.Collections.Generic;
using System.Data.Entity;
using System.Linq;

#endregion

namespace TelteVex.Repositories
{
    public class MandantRepository : BaseRepository, IMandantRepository
    {
        #region methods

        public IList<Mandant> GetAll()
        {
            using (var context = GetContext())
            {
                return context.Mandanten
                    .Where(mandant => mandant.Status == "A")
                    .ToList();
            }
        }

        #endregion
    }
}
