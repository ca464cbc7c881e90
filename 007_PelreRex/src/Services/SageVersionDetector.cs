/*
 * Scans the uninstall entries under HKEY_LOCAL_MACHINE for display names containing "sage 50" or
 * "sage 200", ignoring case. It returns each match as "name [vversion]", either as a list or
 * joined into one comma-separated string. The overloads without a flag pass false, so a failure to
 * read the uninstall key gives the single item "NA" instead of a SageVersionDetectionException.
 */
using PelreRex.Exceptions;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.Linq;

namespace PelreRex.Services
{
    public class SageVersionDetector
    {
        public static string DetectSageVersionsToString()
        {
            return DetectSageVersionsToString(false);
        }

        /// <summary>
        /// Example: ["A [v1]", "B [v2]"] gives "A [v1],B [v2]"; an empty list gives "None", and the
        /// "NA" fallback list gives "NA".
        /// </summary>
        public static string DetectSageVersionsToString(Boolean throwError)
        {
            List<string> sageVersions = DetectSageVersions(throwError);

            string result = "None";

            if (sageVersions.Count > 0)
            {
                result = sageVersions[0];

                for (int i = 1; i < sageVersions.Count; i++) { result = String.Format("{0},{1}", result, sageVersions[i]); }
            }

            return result;
        }

        public static List<string> DetectSageVersions()
        {
            return DetectSageVersions(false);
        }

        public static List<string> DetectSageVersions(Boolean throwError)
        {            
            string result = String.Empty;

            List<string> sageVersions = new List<string>();

            try
            {
                string uninstallKeyLocation = @"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall";
                // OpenSubKey returns null when the key is absent; GetSubKeyNames then throws and
                // the outer catch handles it.
                using (RegistryKey uninstallkey = Registry.LocalMachine.OpenSubKey(uninstallKeyLocation))
                {
                    string[] subkeynames = uninstallkey.GetSubKeyNames();
                    foreach (string subkeyname in subkeynames)
                    {
                        using (RegistryKey subkey = uninstallkey.OpenSubKey(subkeyname))
                        {
                            try
                            {
                                object displayNameStr = subkey.GetValue("DisplayName");
                                object displayVersionStr = subkey.GetValue("DisplayVersion");

                                // Entries without DisplayName are skipped; a missing
                                // DisplayVersion leaves "[v]" with nothing after the v.
                                if (displayNameStr == null) { continue; }
                                var displayname = displayNameStr.ToString();
                                var displayversion = String.Empty;
                                if (displayVersionStr != null) { displayversion = displayVersionStr.ToString(); }

                                result = String.Format("{0}{1} - {2}{3}", result, displayname, displayversion, Environment.NewLine);

                                // "sage 50" is tested first, so a name that contains both strings
                                // is added only once.
                                if (displayname.ToLower().Contains("sage 50"))
                                {
                                    sageVersions.Add(String.Format("{0} [v{1}]", displayname, displayversion));
                                }
                                else if (displayname.ToLower().Contains("sage 200"))
                                {
                                    sageVersions.Add(String.Format("{0} [v{1}]", displayname, displayversion));
                                }

                            }
                            catch (Exception) { }
                        }
                    }
                }
            }
            catch (Exception e)
            {
                // throwError decides between raising the wrapped exception and returning the "NA"
                // marker.
                if (throwError) { throw new SageVersionDetectionException(e); }
                sageVersions.Add("NA");            
            }

            return sageVersions;
        }
    }
}
