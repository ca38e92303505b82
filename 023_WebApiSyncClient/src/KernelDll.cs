/*
 * Imports GetPrivateProfileString from kernel32 with Unicode marshalling; it reads one key of a
 * section from an INI-style file into a StringBuilder buffer sized by the caller.
 */
using System.Runtime.InteropServices;
using System.Text;


namespace WebApiSyncClient
{
	/// <summary>
	/// Externe Methoden aus kernel32.dll 
	/// </summary>
	internal static class KernelDll
	{
		[DllImport("kernel32", CharSet = CharSet.Unicode)]
		public static extern int GetPrivateProfileString(
		   string section,
		   string key,
		   string defaultValue,
		   StringBuilder value,
		   int size,
		   string filePath);
	}
}
