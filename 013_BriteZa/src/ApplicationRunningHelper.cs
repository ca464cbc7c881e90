/*
 * Detects another copy of this program running in the same Windows session and brings that copy's
 * main window to the front through three user32 calls. AlreadyRunning returns true when such a
 * copy is found, so the caller can decide to exit; with no other copy it returns false.
 */
using System;
using System.Diagnostics;
using System.Runtime.InteropServices;

namespace BriteZa
{
    static class ApplicationRunningHelper
    {
        /// <summary>
        /// Show-window command passed to ShowWindowAsync to restore a minimised window.
        /// </summary>
        private const int SW_RESTORE = 9;

        [DllImport("user32.dll")]
        private static extern bool SetForegroundWindow(IntPtr hWnd);
        [DllImport("user32.dll")]
        private static extern bool ShowWindowAsync(IntPtr hWnd, int nCmdShow);
        [DllImport("user32.dll")]
        private static extern bool IsIconic(IntPtr hWnd);

        public static bool AlreadyRunning()
        {
            Process currentProcess = Process.GetCurrentProcess();
            Process[] processes = Process.GetProcessesByName(currentProcess.ProcessName);
            if (processes.Length > 1)
            {
                for (int i = 0; i < processes.Length; i++)
                {
                    // Each logged-on user has a session of their own, so only this user's copy counts.
                    if (processes[i].Id != currentProcess.Id &&
                        processes[i].SessionId == currentProcess.SessionId)
                    {
                        IntPtr handle = processes[i].MainWindowHandle;
                        // A minimised window is restored before SetForegroundWindow, because
                        // activating it alone would leave it iconic.
                        if (IsIconic(handle))
                        {
                            ShowWindowAsync(handle, SW_RESTORE);
                        }
                        SetForegroundWindow(handle);
                        return true;
                    }
                }
            }
            return false;
        }
    }
}
