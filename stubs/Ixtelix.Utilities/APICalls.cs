// Stand-in for the vendor's utilities library: asks the Windows shell for the program a file opens with.
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace Ixtelix.Utilities
{
    public static class APICalls
    {
        [DllImport("shell32.dll", CharSet = CharSet.Auto)]
        private static extern IntPtr FindExecutable(string lpFile, string lpDirectory, StringBuilder lpResult);

        /// <summary>
        /// The executable associated with <paramref name="filePath"/>, or "" when there is none. Where the
        /// shell is missing (not Windows) no association is known.
        /// </summary>
        public static string FindExecutable(string filePath)
        {
            var result = new StringBuilder(1024);
            try
            {
                // Values above 32 mean success.
                return FindExecutable(filePath, null, result).ToInt64() > 32 ? result.ToString() : "";
            }
            catch (DllNotFoundException)
            {
                return "";
            }
            catch (EntryPointNotFoundException)
            {
                return "";
            }
        }
    }
}
