/*
 * Numbers the three commands from 1: Insert 1, Update 2, Delete 3.
 */
namespace TelteVex.Interface
{
    public enum XmlDllCommand
    {
        Insert = 1,
        Update,
        Delete
    }
}
