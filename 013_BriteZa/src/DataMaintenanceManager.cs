/*
 * Runs housekeeping for the retail and franchise data. A background thread clears the archive, log
 * and export folders of both parameter sets, and a static flag records that this finished. Compact
 * and repair starts the external dbsrv.exe on the database, first seeding dummy pending
 * invoice-credit rows when either table is empty. A result passed in the first command-line
 * argument is turned into a message, and the dummy record is then removed. The thread and manager
 * live in static fields, so every start reuses one manager and replaces any earlier thread.
 */
using System;
using System.Threading;
using System.Windows.Forms;

using Obtaza.McConnect;
using Obtaza.McConnect.Core;
using Obtaza.McConnect.Retail;
using Obtaza.McConnect.Franchise;
using Obtaza.McConnect.Retail.DTS;
using Obtaza.McConnect.Franchise.DTS;
using Obtaza.McConnect.Retail.PersistentObjects;
using Obtaza.McConnect.Franchise.PersistentObjects;
using Obtaza.McConnect.Retail.BusinessObjects;
using Obtaza.McConnect.Franchise.BusinessObjects;
using Obtaza.McConnect.Retail.UI.Services.DataTransfers;
using Obtaza.McConnect.Franchise.UI.Services.DataTransfers;

using Obtaza.McConnect.UI;
using Obtaza.McConnect.UI.Services;
using Obtaza.McConnect.UI.Forms;

using Obtaza.CodeBase;
using Obtaza.Windows.Forms;
using Obtaza.SageL50.DTS;
using SageL50Shell.Core;

using ComponentManager = Obtaza.McConnect.ComponentManager;
using RetailComponentManager = Obtaza.McConnect.Retail.ComponentManager;
using FranchiseComponentManager = Obtaza.McConnect.Franchise.ComponentManager;
using Application = System.Windows.Forms.Application;

namespace BriteZa
{
    class DataMaintenanceManager
    {
        /// <summary>
        /// Set to null by StopThread only when it aborts a thread that had not yet stopped; a
        /// finished thread stays here until the next start overwrites it.
        /// </summary>
        static Thread _serviceThread;
        static DataMaintenanceManager _manager;

        /// <summary>
        /// Set only after RunMaintenance completes all six folder clean-ups without an exception;
        /// once true, StartRunMaintenanceTherad returns without starting a thread.
        /// </summary>
        static bool _processHasRun = false;
        internal static bool ProcessHasRun
        {
            get { return _processHasRun; }
        }

        /// <summary>
        /// Starts RunMaintenance on a new thread unless it has already completed. Any tracked
        /// thread is stopped first, so at most one maintenance thread is held. Errors go to
        /// HandleErrorOfLastResort instead of being thrown.
        /// </summary>
        public static void StartRunMaintenanceTherad()
        {
            try
            {
                if (_processHasRun) { return; }

                if (_manager == null) { _manager = new DataMaintenanceManager(); }

                if (_serviceThread != null) { StopThread(); }
                
                _serviceThread = new Thread(new ThreadStart(_manager.RunMaintenance));
                _serviceThread.Start();
            }
            catch (Exception ex1)
            {
                ComponentManager.HandleErrorOfLastResort("Obtaza.McConnect.Retail.DTS.AutoImportService.StartDownaloadTherad", ex1);
            }
        }

        public static void StopThread()
        {
            try
            {
                if (_serviceThread != null && _serviceThread.ThreadState != System.Threading.ThreadState.Stopped)
                {
                    _serviceThread.Abort();
                    _serviceThread = null;
                }
            }
            catch (Exception ex1)
            {
                ComponentManager.HandleErrorOfLastResort("Obtaza.McConnect.Retail.DTS.AutoImportService.StopThread", ex1);
            }
        }

        /// <summary>
        /// Cleans the retail folders and then the franchise folders, in this order. The casts
        /// assume ParameterInfo holds those persistent types. If any step throws, the later folders
        /// are skipped and the flag stays false, so a later start tries again.
        /// </summary>
        public void RunMaintenance()
        {
            try
            {
                ComponentManager.CleanUpFolder(((PersistentRCParameter)RetailComponentManager.ParameterInfo).ArchivePath);
                ComponentManager.CleanUpFolder(((PersistentRCParameter)RetailComponentManager.ParameterInfo).LogPath);
                ComponentManager.CleanUpFolder(((PersistentRCParameter)RetailComponentManager.ParameterInfo).ExportPath);

                ComponentManager.CleanUpFolder(((PersistentFCParameter)FranchiseComponentManager.ParameterInfo).ArchivePath);
                ComponentManager.CleanUpFolder(((PersistentFCParameter)FranchiseComponentManager.ParameterInfo).LogPath);
                ComponentManager.CleanUpFolder(((PersistentFCParameter)FranchiseComponentManager.ParameterInfo).ExportPath);

                _processHasRun = true;
            }
            catch (Exception exp)
            {
                ComponentManager.HandleErrorOfLastResort("BriteZa.DataMaintenanceManager.RunMaintenance", exp);
            }
        }

        /// <summary>
        /// The dbsrv.exe process is started from the startup folder with the database path as its
        /// argument and is not waited for.
        /// </summary>
        public static void DatabaseCompactAndRepair_Run()
        {
            // Before the Database Compact and Repair process, add dummy records (if required)

            int pendInvCreditCount = ComponentManager.CountRecords("[FCPendInvoiceCredit]");
            int pendInvCreditLineCount = ComponentManager.CountRecords("[FCPendInvoiceCreditLine]");

            // Either empty table triggers the dummy rows; for example, 3 credits with 0 lines
            // still creates them.
            if (pendInvCreditCount == 0 || pendInvCreditLineCount == 0)
            {
                FCPendInvoiceCredits.CreateDummyRecords();
            }

            System.Diagnostics.Process.Start(System.IO.Path.Combine(Application.StartupPath, "dbsrv.exe"), Component.DatabasePath);
        }

        /// <summary>
        /// The first argument has the form key=value|message. "compactAndRepair=1" shows success,
        /// and "compactAndRepair=0|Locked#NL#Retry" shows a failure box with Locked and Retry on
        /// separate lines. Other keys, or no arguments, show nothing. A compactAndRepair key
        /// without "=" throws on the index and is reported by the catch.
        /// </summary>
        public static void DatabaseCompactAndRepair_AfterRun_ShowMessage(string[] commLineArgs)
        {
            try
            {
                if (commLineArgs.Length > 0)
                {
                    string[] argumentParts = commLineArgs[0].Split('|');
                    string[] resultKeyValue = argumentParts[0].Split('=');

                    if (resultKeyValue[0] == "compactAndRepair")
                    {
                        if (resultKeyValue[1] == "1")
                        {
                            MyMessageBox.Show(string.Format("Database compact and repair completed successfully!"));
                        }
                        else
                        {
                            string message = string.Empty;

                            if (argumentParts.Length > 1)
                            {
                                message = argumentParts[1];
                                message = message.Replace("#NL#", Environment.NewLine);
                            }
                            
                            MyMessageBox.ErrorBox(string.Format("Database compact and repair process has failed!{0}{0}{1}", Environment.NewLine, message));
                        }
                    }
                }
            }
            catch (Exception ex1)
            {
                MyMessageBox.ErrorBox(string.Format("Cannot show compact and repair results:{0}{0}{1}", Environment.NewLine, ex1.Message));
            }
        }

        /// <summary>
        /// Counterpart to the CreateDummyRecords call made in DatabaseCompactAndRepair_Run.
        /// </summary>
        public static void DatabaseCompactAndRepair_AfterRun_DeleteDummy()
        {
            FCPendInvoiceCredits.DeleteDummyRecord();
        }
    }
}
