using System;
using System.Diagnostics;

namespace PelreRex
{
    internal class OSVersionHelper
    {
        //http://msdn.microsoft.com/en-us/library/ms724833
        //http://msdn.microsoft.com/en-us/library/ms725494.aspx
        //http://stackoverflow.com/questions/950616/c-sharp-windows-service-determine-if-server-2003-or-windows-7
        //http://msdn.microsoft.com/en-us/library/ms724832(VS.85).aspx
        //http://www.pinvoke.net/default.aspx/shlwapi.IsOS

        private const int OS_ANYSERVER = 29;

        [System.Runtime.InteropServices.DllImport("shlwapi.dll", SetLastError = true, EntryPoint = "#437")]
        private static extern bool IsOS(int os);

        public static bool? IsWindowsServer()
        {
            try
            {
                return IsOS(OS_ANYSERVER);
            }
            catch (Exception) { return null; }
        }

        public static string GetFriendlyVersion()
        {
            try
            {
                FileVersionInfo fvi = FileVersionInfo.GetVersionInfo(string.Format("{0}\\kernel32.dll", Environment.GetFolderPath(Environment.SpecialFolder.System)));

                string OSVersion = Environment.OSVersion.VersionString;

                string serverVersion = String.Empty;

                if (fvi.FileVersion.StartsWith("10.0")) { OSVersion = "W10"; serverVersion = "Windows Server 2016"; }
                else if (fvi.FileVersion.StartsWith("6.3")) { OSVersion = "W8.1"; serverVersion = "Windows Server 2012 R2"; }
                else if (fvi.FileVersion.StartsWith("6.2")) { OSVersion = "W8"; serverVersion = "Windows Server 2012"; }
                else if (fvi.FileVersion.StartsWith("6.1")) { OSVersion = "W7"; serverVersion = "Windows Server 2008 R2"; }
                else if (fvi.FileVersion.StartsWith("6.0")) { OSVersion = "Windows Vista"; serverVersion = "Windows Server 2008"; }
                else if (fvi.FileVersion.StartsWith("5.2")) { OSVersion = "Windows XP 64-Bit Edition"; serverVersion = "Windows Server 2003 (R2)"; }
                else if (fvi.FileVersion.StartsWith("5.1")) { OSVersion = "Windows XP"; }
                else if (fvi.FileVersion.StartsWith("5.0")) { OSVersion = "Windows 2000"; }


                bool? isServer = IsWindowsServer();
                if (isServer != null)
                {
                    if (isServer.Value)
                    { OSVersion = serverVersion; }
                }
                else
                {
                    if (!String.IsNullOrEmpty(serverVersion))
                    { OSVersion = String.Format("{0} ({1})", OSVersion, serverVersion); }
                }


                OSVersion = String.Format("{0} [{1}]", OSVersion, fvi.FileVersion);

                return OSVersion;

            }
            catch (Exception)
            {
                return Environment.OSVersion.VersionString;
            }
        }
    }
}
