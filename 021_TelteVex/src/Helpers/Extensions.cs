/*
 * String helpers: IsEqual counts null and empty as equal and otherwise compares ordinally, and
 * Truncate caps the length.
 */
using System;

namespace TelteVex.Helpers
{
    public static class Extensions
    {
        public static bool IsEqual(this string s1, string s2)
        {
            if (String.IsNullOrEmpty(s1)    // s1 ist leer
                && String.IsNullOrEmpty(s2))// s2 ist leer
                return true;                // && gleich
            return s1 == s2;                // sonst ungleich
        }

        /// <summary>
        /// Null, empty or short strings come back unchanged; "Hallo".Truncate(3) gives "Hal"; a
        /// negative maxLength throws ArgumentOutOfRangeException.
        /// </summary>
        public static string Truncate(this string s, int maxLength)
        {
            if (!String.IsNullOrEmpty(s) && (maxLength < s.Length))
                s = s.Substring(0, maxLength);
            return s;
        }
    }
}
