/*
 * Reports through the process exit code which of three exact version strings is stored for a
 * registry instance under HKLM. Main checks the registry path one level at a time with
 * DoesSubKeyExist. Only when every level is present does it read the version with
 * GetSqlExpressVersion and map it to 1, 2 or 3; a missing level, a failed read or any other string
 * yields 0.
 */
using System;
using Microsoft.Win32;

namespace SqlExpressSP2Chk
{
    public class Program
    {
        /// <summary>
        /// Returns the exit code; each nested check runs only if its parent key was found, so
        /// retVal stays 0 as soon as one level is absent.
        /// </summary>
        public static int Main()
        {
            int retVal = 0;
            string sqlVersion = string.Empty;
            RegistryCheck registryCheck = new RegistryCheck();

            if(registryCheck.DoesSubKeyExist("SOFTWARE\\Microsoft","Microsoft SQL Server")==true)
            {
                if (registryCheck.DoesSubKeyExist("SOFTWARE\\Microsoft\\Microsoft SQL Server", "SQLEXPRESS") == true)
                {
                    if(registryCheck.DoesSubKeyExist("SOFTWARE\\Microsoft\\Microsoft SQL Server\\SQLEXPRESS","MSSQLServer")==true)
                    {
                        if (registryCheck.DoesSubKeyExist("SOFTWARE\\Microsoft\\Microsoft SQL Server\\SQLEXPRESS\\MSSQLServer", "CurrentVersion") == true)
                        {
                            //SP1 1399.06
                            //SP2 2047
                            //SP3 3042
                            sqlVersion = registryCheck.GetSqlExpressVersion();
                            // Matching is exact and case-sensitive, so a string differing in any
                            // character, such as "9.00.2047.0", goes to default and returns 0.
                            switch(sqlVersion)
                            {
                                case "9.00.1399.06":
                                    //SP1
                                    retVal = 1;
                                    break;
                                case "9.00.2047.00":
                                    //SP2
                                    retVal = 2;
                                    break;
                                case "9.00.3042.00":
                                    //SP3
                                    retVal = 3;
                                    break;
                                default:
                                    retVal = 0;
                                    break;
                            }
                        }
                    }
                        
                }

            }
            return retVal;
        }

    }
    class RegistryCheck
    {
        /// <summary>
        /// Reads the CurrentVersion value from the key of the same name. Any exception, for
        /// instance when OpenSubKey returns null or the value is absent, leaves the empty string,
        /// which Main maps to 0.
        /// </summary>
        public string GetSqlExpressVersion()
        {
            string version = string.Empty;
         
            //9.00.1399.06   SP1
            //reg key is HKLM\SOFTWARE\Microsoft\Microsoft SQL Server\SQLEXPRESS\MSSQLServer\CurrentVersion
            try
            {
                using (RegistryKey key = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Microsoft\Microsoft SQL Server\SQLEXPRESS\MSSQLServer\CurrentVersion"))
                    version = key.GetValue("CurrentVersion").ToString();
            }
            catch
            {
            }
            return version;
        }
        /// <summary>
        /// Opens keyName under HKLM read-only and reports whether one of its direct child keys
        /// matches subKeyName; a missing parent yields false rather than an exception.
        /// </summary>
        public bool DoesSubKeyExist(string keyName,string subKeyName)
        {
            bool doesExist = false;
            String[] subKeyNames;
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(keyName))
                // Retrieve an array of string that contain all the subkey names (none when the key is missing).
                subKeyNames = key?.GetSubKeyNames() ?? new String[0];

            // Scanning continues after a match, which does not change the result.
            foreach (String keyResult in subKeyNames)
            {
                // Registry names are case-insensitive, so a name that differs only in case matches.
                if (string.Equals(keyResult, subKeyName, StringComparison.OrdinalIgnoreCase))
                {
                    doesExist = true;
                }

            }
            return doesExist;
        }
    }
}
