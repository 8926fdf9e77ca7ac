// Stand-in for the vendor's utilities library: reads the licence folder from the registry.
using System;
using System.Security;
using Microsoft.Win32;

namespace Ixtelix.Utilities
{
    public static class RegistryAccessHelper
    {
        public const string LicenseKey = @"HKEY_LOCAL_MACHINE\SOFTWARE\IXTELIX\ANLAGE";
        public const string LicenseValue = "LicenseDirectory";

        /// <summary>The value LicenseDirectory under HKLM\SOFTWARE\IXTELIX\ANLAGE, or "" when there is none.</summary>
        public static string GetLicenseDirectoryFromRegistry()
        {
            try
            {
                return Convert.ToString(Registry.GetValue(LicenseKey, LicenseValue, "")) ?? "";
            }
            catch (SecurityException)
            {
                return "";
            }
        }
    }
}
