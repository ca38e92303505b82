/*
 * Provides static helpers that check the SQL Server catalog, change the schema, run scalar queries
 * and fill DataSets, each opening its own connection from a connection string. The drop and enable
 * helpers first query the catalog views on one connection. Only when the object is found do they
 * pass a bracket-quoted statement to ExecuteNonQuery, which runs it on a second connection while
 * the first is still open. Every path except Fill opens through OpenConnection and closes again
 * only when OpenConnection reports that it did the opening. No state is kept between calls.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Threading;

namespace WebApiSyncClient.Helpers
{
    public class Database
    {
        #region Methods

        /// <summary>
        /// Drops the column only when exactly one row in sys.columns joined to sys.tables matches
        /// both names. A count of 0 leaves the schema unchanged, and so does a count of 2, which
        /// occurs when tables of that name exist in two schemas.
        /// </summary>
        public static void DropColumn(string tableName, string columnName, string connectionString)
        {
            var cmd = new SqlCommand();
            cmd.Connection = new SqlConnection(connectionString);

            cmd.CommandText = "SELECT COUNT(*) FROM sys.columns c INNER JOIN sys.tables t ON c.object_id = t.object_id " +
                              "WHERE t.name = @tableName AND c.name = @columnName";
            // A null name is sent as an empty string, which matches no catalog row, so nothing is
            // dropped.
            cmd.Parameters.AddWithValue("@tableName", (object)tableName ?? string.Empty);
            cmd.Parameters.AddWithValue("@columnName", (object)columnName ?? string.Empty);

            bool connOpen = OpenConnection(cmd.Connection);

            object count = cmd.ExecuteScalar();

            // COUNT(*) arrives as an int, and parsing its text gives the same number; only 1
            // counts as found.
            if (count != null && int.Parse(count.ToString()) == 1)
            {
                // SQL parameters cannot stand for object names, so the names are spliced into the
                // DDL text, bracket-quoted by QuoteIdentifier.
                ExecuteNonQuery("ALTER TABLE [" + QuoteIdentifier(tableName) + "] DROP COLUMN [" + QuoteIdentifier(columnName) + "]", connectionString);
            }

            // Closes only when OpenConnection opened it, so a connection that was already open
            // stays as it was.
            if (connOpen)
                CloseConnection(cmd.Connection);
        }

        /// <summary>
        /// Uses the same check-then-drop rule as DropColumn, matching sys.tables by name alone in
        /// every schema.
        /// </summary>
        public static void DropTable(string tableName, string connectionString)
        {
            var cmd = new SqlCommand();
            cmd.Connection = new SqlConnection(connectionString);

            cmd.CommandText = "SELECT COUNT(*) FROM sys.tables WHERE name = @tableName";
            cmd.Parameters.AddWithValue("@tableName", (object)tableName ?? string.Empty);

            bool connOpen = OpenConnection(cmd.Connection);

            object count = cmd.ExecuteScalar();

            if (count != null && int.Parse(count.ToString()) == 1)
            {
                ExecuteNonQuery("DROP TABLE [" + QuoteIdentifier(tableName) + "]", connectionString);
            }

            if (connOpen)
                CloseConnection(cmd.Connection);
        }

        /// <summary>
        /// Matches sys.triggers by trigger name alone, with no table involved, and drops only on a
        /// single match.
        /// </summary>
        public static void DropTrigger(string triggerName, string connectionString)
        {
            var cmd = new SqlCommand();
            cmd.Connection = new SqlConnection(connectionString);

            cmd.CommandText = "SELECT COUNT(*) FROM sys.triggers WHERE name = @triggerName";
            cmd.Parameters.AddWithValue("@triggerName", (object)triggerName ?? string.Empty);

            bool connOpen = OpenConnection(cmd.Connection);

            object count = cmd.ExecuteScalar();

            if (count != null && int.Parse(count.ToString()) == 1)
            {
                ExecuteNonQuery("DROP TRIGGER [" + QuoteIdentifier(triggerName) + "]", connectionString);
            }

            if (connOpen)
                CloseConnection(cmd.Connection);
        }

        /// <summary>
        /// Reads is_disabled for the trigger on the named table. No matching row gives null and an
        /// enabled trigger gives false, and in both cases no statement runs.
        /// </summary>
        public static void EnableTrigger(string tableName, string triggerName, string connectionString)
        {
            var cmd = new SqlCommand();
            cmd.Connection = new SqlConnection(connectionString);

            cmd.CommandText = "SELECT is_disabled FROM sys.triggers tr INNER JOIN sys.tables t ON tr.parent_id = t.object_id " +
                              "WHERE t.name = @tableName AND tr.name = @triggerName";
            cmd.Parameters.AddWithValue("@tableName", (object)tableName ?? string.Empty);
            cmd.Parameters.AddWithValue("@triggerName", (object)triggerName ?? string.Empty);

            bool connOpen = OpenConnection(cmd.Connection);

            object isDisabled = cmd.ExecuteScalar();

            if (isDisabled != null && (bool)isDisabled)
            {
                ExecuteNonQuery("ALTER TABLE [" + QuoteIdentifier(tableName) + "] ENABLE TRIGGER [" + QuoteIdentifier(triggerName) + "]", connectionString);
            }

            if (connOpen)
                CloseConnection(cmd.Connection);
        }

        /// <summary>
        /// Returns true only for exactly one matching column; any other count, including 0, gives
        /// false.
        /// </summary>
        public static bool ExistsColumn(string tableName, string columnName, string connectionString)
        {
            bool retVal = false;

            var cmd = new SqlCommand();
            cmd.Connection = new SqlConnection(connectionString);

            cmd.CommandText = "SELECT COUNT(*) FROM sys.columns c INNER JOIN sys.tables t ON c.object_id = t.object_id " +
                              "WHERE t.name = @tableName AND c.name = @columnName";
            cmd.Parameters.AddWithValue("@tableName", (object)tableName ?? string.Empty);
            cmd.Parameters.AddWithValue("@columnName", (object)columnName ?? string.Empty);

            bool connOpen = OpenConnection(cmd.Connection);

            object count = cmd.ExecuteScalar();

            if (count != null && int.Parse(count.ToString()) == 1)
            {
                retVal = true;
            }

            if (connOpen)
                CloseConnection(cmd.Connection);

            return retVal;
        }

        /// <summary>
        /// Applies the same exactly-one rule to sys.tables, so a name present in two schemas gives
        /// false.
        /// </summary>
        public static bool ExistsTable(string tableName, string connectionString)
        {
            bool retVal = false;

            var cmd = new SqlCommand();
            cmd.Connection = new SqlConnection(connectionString);

            cmd.CommandText = "SELECT COUNT(*) FROM sys.tables WHERE name = @tableName";
            cmd.Parameters.AddWithValue("@tableName", (object)tableName ?? string.Empty);

            bool connOpen = OpenConnection(cmd.Connection);

            object count = cmd.ExecuteScalar();

            if (count != null && int.Parse(count.ToString()) == 1)
            {
                retVal = true;
            }

            if (connOpen)
                CloseConnection(cmd.Connection);

            return retVal;
        }

        /// <summary>
        /// Matches index names across all tables, so the same index name on two tables counts 2 and
        /// gives false.
        /// </summary>
        public static bool ExistsIndex(string indexName, string connectionString)
        {
            bool retVal = false;

            var cmd = new SqlCommand();
            cmd.Connection = new SqlConnection(connectionString);

            cmd.CommandText = "SELECT COUNT(*) FROM sys.indexes WHERE name = @indexName";
            cmd.Parameters.AddWithValue("@indexName", (object)indexName ?? string.Empty);

            bool connOpen = OpenConnection(cmd.Connection);

            object count = cmd.ExecuteScalar();

            if (count != null && int.Parse(count.ToString()) == 1)
            {
                retVal = true;
            }

            if (connOpen)
                CloseConnection(cmd.Connection);

            return retVal;
        }

        /// <summary>
        /// The using blocks dispose the command and connection even when the statement throws; the
        /// explicit close before that runs only on success.
        /// </summary>
        public static int ExecuteNonQuery(string cmdText, string connectionString)
        {
            using (var conn = new SqlConnection(connectionString))
            using (var cmd = new SqlCommand(cmdText, conn))
            {
                // A timeout of 0 removes the time limit, so long DDL or data changes are not cut
                // off after the default 30 seconds.
                cmd.CommandTimeout = 0;

                bool connOpen = OpenConnection(conn);

                int retValue = cmd.ExecuteNonQuery();

                if (connOpen)
                    CloseConnection(conn);

                return retValue;
            }
        }

        /// <summary>
        /// Returns the first column of the first row, or null when the query yields no rows; the
        /// command keeps its default timeout.
        /// </summary>
        public static object ExecuteScalar(string cmdText, string connectionString)
        {
            var cmd = new SqlCommand();
            cmd.Connection = new SqlConnection(connectionString);
            cmd.CommandText = cmdText;

            bool connOpen = OpenConnection(cmd.Connection);

            object retValue = cmd.ExecuteScalar();

            if (connOpen)
                CloseConnection(cmd.Connection);

            return retValue;
        }

        /// <summary>
        /// The adapter opens the closed connection itself and closes it again, so OpenConnection's
        /// retries do not apply here. CloseConnection then acts only if the connection is still
        /// open.
        /// </summary>
        public static void Fill(DataSet ds, string cmdText, string connectionString)
        {
            var conn = new SqlConnection(connectionString);
            var da = new SqlDataAdapter(cmdText, conn);
            da.Fill(ds);

            CloseConnection(conn);
        }

        private static void CloseConnection(SqlConnection conn)
        {
            // Any state other than Closed, such as Open or Broken, leads to Close.
            if (conn.State != ConnectionState.Closed)
            {
                conn.Close();
            }
        }

        /// <summary>
        /// Returns true when the connection was closed beforehand, which tells the caller it must
        /// close it later. Each try is followed by a 300 ms pause, so opening can retry for about 3
        /// seconds. If every try fails, the last open error is thrown.
        /// </summary>
        private static bool OpenConnection(SqlConnection conn)
        {
            // Stays true if reading State throws and the single open in the catch neither fails
            // nor reaches Open, so the retry loop below still runs.
            bool isClosed = true;
            try
            {
                isClosed = (conn.State == ConnectionState.Closed);
            }
            catch (Exception)
            {
                try
                {
                    conn.Open();
                    if (conn.State == ConnectionState.Open)
                        return true;
                }
                catch (Exception)
                {
                    // On this path a failed open returns false at once, with no retry and no
                    // exception.
                    return false;
                }
            }

            if (isClosed)
            {
                // Up to 10 attempts, 300 ms apart. Open errors but the last are swallowed so that
                // the next attempt runs.
                for (int i = 0; i < 10; i++)
                {
                    // Stops as soon as an earlier attempt has opened the connection.
                    if (conn.State == ConnectionState.Open)
                        break;

                    try
                    {
                        conn.Open();
                    }
                    catch (Exception)
                    {
                        if (i == 9)
                            throw;
                    }

                    Thread.Sleep(300);
                }
            }

            // True means this call found the connection closed and opened it, so the caller is the
            // one that must close it.
            return isClosed;
        }

        /// <summary>
        /// Doubles every ']' so the name cannot end the bracketed identifier early: a]b becomes
        /// a]]b, written as [a]]b]. A null name becomes an empty string.
        /// </summary>
        private static string QuoteIdentifier(string name)
        {
            return (name ?? string.Empty).Replace("]", "]]");
        }
        #endregion
    }
}
