namespace WebApiSyncClient
{
    /// <summary>
    /// Upgrade steps of the sync columns and triggers of the TelteVex database, run by
    /// SyncWorker.PrepareConnect.
    /// </summary>
    public static class Updater
    {
        /// <summary>
        /// The tables whose rows carry the sync state in the column Modified.
        /// </summary>
        private static readonly string[] SyncTables = { "ST_MITARBEITER", "ST_LEISTUNG", "ST_PATIENT", "ST_TERMIN" };

        /// <summary>
        /// The triggers that mark local changes in Modified; they skip rows written with
        /// TER_NOTRIGGER = 1.
        /// </summary>
        private static readonly string[] SyncTriggers = { "TRG_ST_MITARBEITER_MODIFIED", "TRG_ST_LEISTUNG_MODIFIED", "TRG_ST_PATIENT_MODIFIED", "TRG_ST_TERMIN_GEAENDERT" };

        /// <summary>
        /// The old trigger of ST_TERMIN that version 3 replaces.
        /// </summary>
        private const string OldTerminTrigger = "TRG_ST_TERMIN_SYNC";

        /// <summary>
        /// Version 2: rows without a sync state get None.
        /// </summary>
        public static void SetModifiedFromVersion(string connectionString)
        {
            foreach (var table in SyncTables)
            {
                if (Helpers.Database.ExistsColumn(table, "Modified", connectionString))
                {
                    Helpers.Database.ExecuteNonQuery("UPDATE [" + table + "] SET Modified = 0 WHERE Modified IS NULL", connectionString);
                }
            }
        }

        /// <summary>
        /// Version 2: appointments without a sync status get None.
        /// </summary>
        public static void InitTerminSync(string connectionString)
        {
            Helpers.Database.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_SYNC_STATUS = 0 WHERE TER_SYNC_STATUS IS NULL", connectionString);
        }

        /// <summary>
        /// Version 3: drops the old appointment trigger.
        /// </summary>
        public static void DropTerminTrigger(string connectionString)
        {
            Helpers.Database.DropTrigger(OldTerminTrigger, connectionString);
        }

        /// <summary>
        /// Enables the sync triggers again, for instance after a run that disabled them stopped
        /// halfway.
        /// </summary>
        public static void ActivateTriggers(string connectionString)
        {
            for (var i = 0; i < SyncTables.Length; i++)
            {
                Helpers.Database.EnableTrigger(SyncTables[i], SyncTriggers[i], connectionString);
            }
        }
    }
}
