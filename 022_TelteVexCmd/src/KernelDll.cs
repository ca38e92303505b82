/*
 * Declares the Win32 GetPrivateProfileString import from kernel32 with Unicode marshalling, used
 * to read values from INI-format files.
 */
using System.Runtime.InteropServices;
using System.Text;

namespace TelteVexCmd
{
    static class KernelDll
    {
        #region GetPrivateProfileString

        [DllImport("kernel32", CharSet = CharSet.Unicode)]
        public static extern int GetPrivateProfileString(string section,
            string key, string defaultValue, StringBuilder value,
            int size, string filePath);

        #endregion
    }
}
