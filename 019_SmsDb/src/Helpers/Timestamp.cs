using System;

namespace SmsDb.Helpers
{
    /// <summary>
    /// A SQL Server rowversion: eight bytes, most significant first, as an unsigned number.
    /// </summary>
    public struct Timestamp
    {
        private readonly ulong _value;

        public Timestamp(ulong value)
        {
            _value = value;
        }

        public static explicit operator Timestamp(ulong value)
        {
            return new Timestamp(value);
        }

        public static explicit operator ulong(Timestamp timestamp)
        {
            return timestamp._value;
        }

        /// <summary>No bytes (a row not yet written) give 0.</summary>
        public static explicit operator Timestamp(byte[] bytes)
        {
            ulong value = 0;
            if (bytes != null)
                foreach (var b in bytes)
                    value = (value << 8) | b;
            return new Timestamp(value);
        }

        public static explicit operator byte[](Timestamp timestamp)
        {
            var bytes = BitConverter.GetBytes(timestamp._value);
            if (BitConverter.IsLittleEndian)
                Array.Reverse(bytes);
            return bytes;
        }
    }
}
