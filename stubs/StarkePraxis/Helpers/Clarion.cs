// Stand-in for StarkePraxis.Helpers.Clarion of the practice software "Starke Praxis".
using System;

namespace StarkePraxis.Helpers
{
    public static class Clarion
    {
        /// <summary>Clarion's day number: days since 28.12.1800; 0 for no date.</summary>
        public static int GetClarionDate(DateTime? date)
        {
            return date.HasValue ? (int)(date.Value.Date - new DateTime(1800, 12, 28)).TotalDays : 0;
        }
    }
}
