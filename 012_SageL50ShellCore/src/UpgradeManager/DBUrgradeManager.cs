/*
 * Upgrades the application database by running the SQL statements of a chain of upgrade scripts in
 * one transaction on the shared DataServer connection, reopened in exclusive mode. The constructor
 * checks that exclusive mode can be obtained. UpgradeDatabase shows a progress form, backs up the
 * database file, and applies each script whose starting version matches the current one. It then
 * commits; on failure it rolls back and rethrows. It always restores the shared connection and
 * closes the form.
 */
using System;
using System.Data.OleDb;
using SageL50Shell.Core.Forms;
using Obtaza.Windows.Forms;
using Obtaza.Data.Core;
using System.Data;
using System.IO;

namespace SageL50Shell.Core.UpgradeManager
{
    internal class DBUrgradeManager
    {
        #region Construstors

        /// <summary>
        /// Opening and at once releasing an exclusive connection fails while any other connection
        /// holds the file; this is reported as the database being in use before anything changes.
        /// </summary>
        public DBUrgradeManager(UpgradeScripts scripts, string currentDBVersion)
        {
            _scripts = scripts;
            _currentDBVersion = currentDBVersion;

            //memory stream deadlock issue happens only when multiple people update concurrently.
            try
            {
                OpenExclusiveConnection();
                this.CloseExclusiveConnection();
            }
            catch (Exception)
            {
                throw new Exception("Database is in use, please close all application using the database and run the application again!");
            }
        }

        #endregion

        #region Properties

        private UpgradeScripts _scripts;
        private string _currentDBVersion;

        #endregion

        public void UpgradeDatabase()
        {
            try
            {
                this.InitializeProgressForm();
                this.BackUpDatabase();

                OpenExclusiveConnection();
                Component.DataServer.BeginTransaction();
                foreach (UpgradeScript script in _scripts)
                {
                   _progressForm.Progress(String.Format("Upgrading from Version: [{0}] to Version: {1}", script.FromVersion, script.ToVersion));
                    if (_currentDBVersion ==  script.FromVersion)
                    {
                        this.UpgradeDatabase(script);
                        _currentDBVersion = script.ToVersion;
                    }
                }
                Component.DataServer.Commit();
                MyMessageBox.Show(String.Format("Application database was succesfully updated to Version: [{0}]", _currentDBVersion));
            }
            catch (Exception ex)
            {
                Component.DataServer.Rollback();
                string errorMessage = "The following error occurred while running the upgrade, database could not be upgraded!{0}{0}{1}";
                throw new Exception(String.Format(errorMessage, Environment.NewLine, ex.Message));
            }
            finally
            {
                this.CloseProgressForm();
                this.CloseExclusiveConnection();
            }
        }

        private void UpgradeDatabase(UpgradeScript script)
        {
            foreach (string sqlScript in script.Scripts)
            {
                this.RunScript(sqlScript);
            }
        }

        /// <summary>
        /// Each statement runs on the active connection inside the open transaction with a
        /// 600-second timeout; a failure ends the loop and leads to rollback.
        /// </summary>
        private void RunScript(string sql)
        {
            OleDbCommand command = new OleDbCommand(sql, (OleDbConnection)Component.DataServer.ActiveConnection);
            command.Transaction = (OleDbTransaction)Component.DataServer.ActiveTransaction;
            command.CommandType = CommandType.Text;
            command.CommandTimeout = 600;
            command.ExecuteNonQuery();
        }

        /// <summary>
        /// Copies the file beside itself with a yyyy.MM.dd_HH.mm.ss suffix before any change is
        /// made.
        /// </summary>
        private void BackUpDatabase()
        {
            _progressForm.SetMessage("Backing Up Database...");

            string sourcePath = Component.DatabasePath;
            string targetPath = String.Format("{0}_{1}", Component.DatabasePath, DateTime.Now.ToString("yyyy.MM.dd_HH.mm.ss"));
            File.Copy(sourcePath, targetPath);
        }

        /// <summary>
        /// The connection string can only be changed on a closed OleDbConnection, so the connection
        /// is closed, switched and reopened; CloseExclusiveConnection does the reverse with the
        /// shared string.
        /// </summary>
        private void OpenExclusiveConnection()
        {
            OleDbConnection oleDbConnection = (OleDbConnection)Component.DataServer.ActiveConnection;
            oleDbConnection.Close();
            oleDbConnection.ConnectionString = Component.ConnectionStringExclusive;
            oleDbConnection.Open();
        }

        private void CloseExclusiveConnection()
        {
            OleDbConnection oleDbConnection = (OleDbConnection)Component.DataServer.ActiveConnection;
            oleDbConnection.Close();
            oleDbConnection.ConnectionString = Component.ConnectionString;
            oleDbConnection.Open();
        }

        #region Progress Form

        private DatabaseUpgradeForm _progressForm;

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
                {
                    _progressForm.Close();
                }
            }
            catch (Exception)
            {
                //hide the close exception to still allow the finnaly block to run for the database connection to be closed
                //avoid exception that say cannot access memoru streem (problem of failed rollback and leaving an open
                //transaction).
            }
        }

        #endregion
    }
}
