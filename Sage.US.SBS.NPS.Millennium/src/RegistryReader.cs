/*
 * Reads a registry value from a given hive. On a 64-bit OS the subkey is looked up first in the
 * 64-bit view, then in the 32-bit view; otherwise only the 32-bit view is used. RegRead and
 * ReadRegistryValue both open the key through GetRegistryKey and fall back to the caller's default
 * when no key is found. ReadRegistryValue closes the key after reading it.
 */
using Microsoft.Win32;

namespace Sage.US.SBS.NPS.Millennium
{
    internal class RegistryReader
    {
        public static string RegRead(RegistryHive reghive, string subkey, string value, string defaultvalue = null)
        {
            // The direct cast means a non-null value that is not a string, such as a DWORD, throws
            // InvalidCastException instead of becoming text.
            return (string)ReadRegistryValue(reghive, subkey, value, defaultvalue);
        }
        public static object ReadRegistryValue(RegistryHive reghive, string subkey, string value, object defaultvalue = null)
        {
            object retVal = defaultvalue;

            RegistryKey regkey = GetRegistryKey(reghive, subkey);
            if (regkey != null)
            {
                // GetValue also returns the default when the key exists but the named value does
                // not, so a missing key and a missing value give the same result.
                retVal = regkey.GetValue(value, defaultvalue);
                regkey.Close();
            }
            return retVal;
        }

        public static RegistryKey GetRegistryKey(RegistryHive reghive, string strsubkey)
        {
            if (System.Environment.Is64BitOperatingSystem)
            {
                RegistryKey basekey = RegistryKey.OpenBaseKey(reghive, RegistryView.Registry64);
                if (basekey != null)
                {
                    RegistryKey regkey = basekey.OpenSubKey(strsubkey);
                    if (regkey != null)
                    {
                        return regkey;
                    }

                    basekey.Close();
                    basekey = RegistryKey.OpenBaseKey(reghive, RegistryView.Registry32);
                    if (basekey != null)
                    {
                        regkey = basekey.OpenSubKey(strsubkey);
                        if (regkey != null)
                        {
                            return regkey;
                        }
                    }
                }
            }
            else
            {
                RegistryKey basekey = RegistryKey.OpenBaseKey(reghive, RegistryView.Registry32);
                if (basekey != null)
                {
                    RegistryKey regkey = basekey.OpenSubKey(strsubkey);
                    if (regkey != null)
                    {
                        return regkey;
                    }
                }
            }

            return null;
        }

    }
}
