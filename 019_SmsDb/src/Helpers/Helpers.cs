/*
 * Extension helpers for German mobile numbers and for comparing rowversion byte arrays; the
 * compare is written so that EF can translate it inside Termin queries.
 */
using System;

namespace SmsDb.Helpers
{
    public static class Helpers
    {
        /// <summary>
        /// Example: "+49 (0)171-123456" loses "+49", keeps digits "0171123456", drops leading
        /// zeros, and returns "49171123456"; a null string throws on StartsWith.
        /// </summary>
        public static string FormatMobile(this string mobile)
        {
            if (mobile.StartsWith("0049"))
                mobile = mobile.Substring(4);
            if (mobile.StartsWith("+49"))
                mobile = mobile.Substring(3);
            string number = "";
            foreach (var c in mobile.ToCharArray())
            {
                if (c >= '0' && c <= '9')
                {
                    number += c;
                }
            }
            return "49" + number.TrimStart(new char[] { '0' });
        }
        /// <summary>
        /// The prefix is rewritten to a national leading 0 so both forms are checked alike;
        /// example: "0049 171 1234567" becomes "0171 1234567", digits "01711234567", length 11, so
        /// true.
        /// </summary>
        public static bool IsValidMobile(this string mobile)
        {
            if (string.IsNullOrEmpty(mobile)) return false;
            string number = "";
            bool wasInternational = false;
            if (mobile.StartsWith("0049"))
            {
                mobile = "0" + mobile.Substring(4);
                wasInternational = true;
            }
            else if (mobile.StartsWith("+49"))
            {
                mobile = "0" + mobile.Substring(3);
                wasInternational = true;
            }
            foreach (var c in mobile.ToCharArray())
            {
                if (c >= '0' && c <= '9')
                {
                    number += c;
                }
            }
            // Handles input like "+490171..." where a national 0 followed the country code:
            // "00171..." becomes "0171...".
            if (wasInternational && number.StartsWith("00"))
            {
                number = number.Substring(1);
            }
            // Only numbers starting with 01 and at least eleven digits pass, so landlines and
            // short numbers are rejected.
            return number.StartsWith("01") && number.Length >= 11;
        }

        /// <summary>
        /// Compares two rowversions as numbers; in a query EF turns Compare(a, b) &gt; 0 into a
        /// &gt; b.
        /// </summary>
        public static int Compare(this byte[] a, byte[] b)
        {
            return ((ulong)(Timestamp)a).CompareTo((ulong)(Timestamp)b);
        }
    }
}
