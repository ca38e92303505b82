namespace TelteVex.DataAccess
{
    public static class Enums
    {
        /// <summary>
        /// Status codes stored as text in the *_STATUS columns; A = active.
        /// </summary>
        public enum Status
        {
            A
        }
    }

}
