/*
 * Upgrades the application database by running upgrade scripts inside one transaction on an
 * exclusive connection. The constructor first checks that the database can be opened exclusively.
 * UpgradeDatabase shows a progress form and copies the database file as a backup. It then switches
 * DataServer's connection to exclusive mode, runs the scripts whose FromVersion matches the
 * version reached so far, and commits. Finally it restores the shared connection. A failing script
 * rolls back the whole transaction.
 */
using System;
using System.Linq;
using System.IO;
using System.Windows.Forms;
using Obtaza.Data.Core;
using System.Data.OleDb;
using Obtaza.Windows.Forms;
using System.Data;
using SageL50Shell.Core.Forms;

namespace SageL50Shell.Core.UpgradeManager
{
    class DBUrgradeManager
    {
        #region Fields (Private)

        private UpgradeScripts _scripts;
        private string _currentDBVersion;
        private DatabaseUpgradeForm _progressForm;
        
        #endregion


        #region Constructors (Public)

        public DBUrgradeManager(UpgradeScripts scripts, string currentDBVersion)
        {
            _scripts = scripts;
            _currentDBVersion = currentDBVersion;

            try
            {
                // Share Exclusive mode fails while anyone else holds the database. Every failure
                // here, whatever its cause, is reported as the database being in use.
                OpenExclusiveConnection(); //Check if Database is in use, if so an exception will be raised
                CloseExclusiveConnection();
            }
            catch (Exception)
            {
                throw new Exception("Database is in use, please close all application using the database and run the application again!");
            }
        }

        #endregion

        #region Methods (Public)

        public void UpgradeDatabase()
        {
            try
            {
                InitializeProgressForm();

                BackUpDatabase();
                OpenExclusiveConnection();
                Component.DataServer.BeginTransaction();

                foreach (UpgradeScript script in _scripts)
                {
                    _progressForm.Progress(string.Format("Upgrading from Version: [{0}] to Version: {1}", script.FromVersion, script.ToVersion));
                    if (_currentDBVersion == script.FromVersion)
                    {
                        UpgradeDatabase(script);
                        _currentDBVersion = script.ToVersion;
                    }
                }

                //Commit
                Component.DataServer.Commit();

                MyMessageBox.Show(string.Format("Application database was succesfully updated to Version: [{0}]", _currentDBVersion));
            }
            catch (Exception ex)
            {
                Component.DataServer.Rollback();
                throw new Exception(string.Format("The following error occurred while running the upgrade, database could not be upgraded!{0}{0}{1}", System.Environment.NewLine, ex.Message));
            }
            finally
            {
                CloseProgressForm();
                CloseExclusiveConnection();
            }
        }
        private void UpgradeDatabase(UpgradeScript script)
        {
            foreach (string sql in script.Scripts)
            {
                RunScript(sql);
            }
        }
        private void RunScript(string sql)
        {
            OleDbCommand cmd = new OleDbCommand(sql, (OleDbConnection)Component.DataServer.ActiveConnection);
            cmd.Transaction = (OleDbTransaction)Component.DataServer.ActiveTransaction;
            cmd.CommandType = CommandType.Text;
            // Each string is executed as one text command inside the open transaction, with a
            // 600-second timeout.
            cmd.CommandTimeout = 600;

            cmd.ExecuteNonQuery();
        }
        private void BackUpDatabase()
        {
            _progressForm.SetMessage("Backing Up Database...");

            string source = Component.DatabasePath;
            // The backup sits beside the database; its name is the database path plus an
            // underscore and the time to the second.
            string target = string.Format("{0}_{1}", Component.DatabasePath, DateTime.Now.ToString("yyyy.MM.dd_HH.mm.ss"));

            File.Copy(source, target);
        }

        private void OpenExclusiveConnection()
        {
            OleDbConnection cn = (OleDbConnection)Component.DataServer.ActiveConnection;

            // A connection string can be changed only while the connection is closed, so the
            // connection is closed, switched and reopened. CloseExclusiveConnection switches it
            // back to the shared string the same way.
            cn.Close();
            cn.ConnectionString = Component.ConnectionStringExclusive;
            cn.Open();
        }
        private void CloseExclusiveConnection()
        {
            OleDbConnection cn = (OleDbConnection)Component.DataServer.ActiveConnection;

            cn.Close();
            cn.ConnectionString = Component.ConnectionString;
            cn.Open();
        }

        #endregion


        private void InitializeProgressForm()
        {
            _progressForm = new DatabaseUpgradeForm();
            _progressForm.InitializeForm(_scripts.Count);
            _progressForm.Show();
        }
        private void CloseProgressForm()
        {
            try
            {
                if (_progressForm != null)
                    _progressForm.Close();
            }
            catch (Exception) { }
        }
    }
}
