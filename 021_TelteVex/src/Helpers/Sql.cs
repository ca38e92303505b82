/*
 * Runs one SQL statement on a new SqlConnection and returns the affected-row count. OpenConnection
 * opens the connection, retrying up to ten times, and reports whether it had been closed;
 * ExecuteNonQuery closes it again only in that case, while the using blocks dispose the connection
 * and command either way.
 */
using System;
using System.Threading;
using System.Data;
using System.Data.SqlClient;

namespace TelteVex.Helpers
{
    public class Sql
    {
        public static int ExecuteNonQuery(string cmdText, string connectionString)
        {
            using (var conn = new SqlConnection(connectionString))
            using (var comm = new SqlCommand(cmdText, conn))
            {
                bool wasClosed = OpenConnection(conn);
                int res = comm.ExecuteNonQuery();
                if (wasClosed)
                    CloseConnection(conn);
                return res;
            }
        }

        private static void CloseConnection(SqlConnection conn)
        {
            if (conn.State != ConnectionState.Closed)
                conn.Close();
        }

        /// <summary>
        /// Returns true when the connection was closed and this call opened it, which tells the
        /// caller to close it afterwards.
        /// </summary>
        private static bool OpenConnection(SqlConnection conn)
        {
            bool closed = true;
            try
            {
                closed = conn.State == ConnectionState.Closed;
            }
            catch (Exception) // throw connection is disposed
            {
                try
                {
                    conn.Open();
                    if (conn.State == ConnectionState.Open)
                        return true;
                }
                catch (Exception) // throw connection is disposed
                {
                    return false;
                }
            }
            if (closed)
            {
                // Up to ten Open attempts, each followed by a 300 ms sleep, including a successful
                // one; the tenth failure is rethrown after 2.7 s of total sleep.
                for (int i = 0; i < 10; i++)
                {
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
            return closed;
        }
    }
}
