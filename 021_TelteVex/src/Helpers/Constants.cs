/*
 * Compile-time string and int constants shared across the program: setting key names, numeric
 * limits, an XML header and the stored procedure names. Because they are const, their values are
 * copied into each assembly that uses them at compile time, and they can appear in attribute
 * arguments, as DataContext does with the procedure names.
 */
namespace TelteVex.Helpers
{
    public class Constants
    {
        public const string CONFIG_GROUP = "WebApiSync";
        public const string EVENTSOURCE = "TelteVex WebApiSyncClient";

        public const string GLOBAL_GROUP = "Global";

        public const string ACTIVE = "Active";
        public const string ACTIVECLIENT = "ActiveClient";
        public const string CLIENTID = "ClientId";
        public const string INITIALCATALOG = "InitialCatalog";
        public const string INITIALIZING = "Initializing";
        public const string PASSWORD = "Password";
        public const string STARTDATE = "StartDate";
        public const string STORECREDENTIALS = "StoreCredentials";
        public const string USERNAME = "UserName";
        public const string MAXAPPOINTMENTVERSION = "MaxAppointmentVersion";
        public const string MAXCONTACTVERSION = "MaxContactVersion";
        public const string MAXRESOURCEVERSION = "MaxResourceVersion";
        public const string MAXTASKVERSION = "MaxTaskVersion";
        public const string MAXUSERVERSION = "MaxUserVersion";
        public const string MAXTERMINVERSION = "MaxTerminVersion";
        public const int BLOCKSIZE = 1000;
        public const int DEFAULTINTERVAL = 60000;
        public const int MININTERVAL = 1000;

        public const string CONSOLE = "Console";
        public const string INIT = "Init";
        public const string INTERVAL = "Interval";
        public const int MAXTERMINCOUNT = 5120;

        public const string TOKEN = "Token";

        public const string RELOADAPPOINTMENTS = "ReloadAppointments";
        public const string RELOADTERMINE = "ReloadTermine";

        /// <summary>
        /// These values are German words that differ from the English identifiers, so search for
        /// the value text, not the identifier, when tracing where a key appears.
        /// </summary>
        public const string SMSUSER = "SMSBenutzer";
        public const string SMSPASSWORD = "SMSPasswort";
        public const string SMSCUSTOMER = "SMSKundennummer";
        public const string SMSSINGLE = "SMSEinzeltermin";
        public const string SMSGROUP = "SMSGruppentermin";

        public const string CONNECTION_SECTION = "Connection";

        public const int MAXKEYLEN = 1000;
        /// <summary>
        /// Declares ISO-8859-1, so any text written after this header must be encoded in that
        /// charset to be read correctly.
        /// </summary>
        public const string XMLHEADER = "<?xml version=\"1.0\" encoding=\"iso8859-1\"?>";

        #region stored procedures

        public const string dbo = "dbo";

        /// <summary>
        /// Each name is used twice in DataContext, once in its Function attribute and once in
        /// ExecuteFunction, always with schema dbo.
        /// </summary>
        public const string PRC_ANONYMIZE_PATIENT = "PRC_ANONYMIZE_PATIENT";
        public const string PRC_GET_TERMIN_GERAET = "PRC_GET_TERMIN_GERAET";
        public const string PRC_GET_TERMIN_RAUM = "PRC_GET_TERMIN_RAUM";
        public const string PRC_INIT_GERAET_TAG = "PRC_INIT_GERAET_TAG";
        public const string PRC_INIT_MITARBEITER_TAG = "PRC_INIT_MITARBEITER_TAG";
        public const string PRC_INIT_RAUM_TAG = "PRC_INIT_RAUM_TAG";
        public const string PRC_INSERT_TERMIN_PROTOKOLL = "PRC_INSERT_TERMIN_PROTOKOLL";
        public const string PRC_RECALC_AUFTRAG = "PRC_RECALC_AUFTRAG";
        #endregion

    }
}
