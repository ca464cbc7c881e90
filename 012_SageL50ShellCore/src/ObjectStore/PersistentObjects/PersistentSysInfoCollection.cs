using System;
using Obtaza.Data.Core;
using Obtaza.Data;
using System.Data;
using System.Collections.ObjectModel;
using System.Data.OleDb;

namespace SageL50Shell.Core.ObjectStore.PersistentObjects
{
    /// <summary>
    /// A collection class that generically contains SysInfo objects for a specified type.
    /// This class is not public, as all external code will use a Collection class that inherits from this class
    /// </summary>
    internal class PersistentSysInfoCollection<T> : OleDbBaseDataObjectCollection<T>
    {
        #region Constructors

        /// <summary>
        /// SysInfo default constructor.
        /// </summary>
        public PersistentSysInfoCollection(OleDbServerConnection serverConnection)
            : base(serverConnection)
        {
            _tableName = "SysInfo";
        }

        #endregion

        #region Properties

        //need the New keyword here otherwise polymorphism will not work because the 
        //collection doesn't inherit from the object type.
        public new T First
        {
            get
            {
                if (Items.Count == 0)
                {
                    return default(T);
                }
                return Items[0];
            }
        }
        #endregion

        #region Base Interface Methods

        /// <summary>
        /// Loads every row of the table in the default order; the result comes straight from
        /// ProcessReader, with no exception for an empty table.
        /// </summary>
        public bool Load()
        {
            OleDbDataReader reader = null;
            OleDbCommand cmd = (OleDbCommand)PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy));
            reader = cmd.ExecuteReader();
            return ProcessReader(reader);
        }

        /// <summary>
        /// The key goes in as a positional OLE DB parameter; OLE DB ignores the parameter name, so
        /// only the order of the "?" markers matters.
        /// </summary>
        public bool Load(string sysID)
        {
            string sql = @"Select * from {0} where {1}=?";
            sql = String.Format(sql, _tableName, "SysID");
            OleDbCommand cmd = (OleDbCommand)PrepareTextCommand(sql);
            cmd.Parameters.AddWithValue("@SysID", sysID.ToString());
            return ProcessDataReader(cmd.ExecuteReader());
        }

        public void Delete(string sysID)
        {
            string sql = @"Delete from {0} where {1}=?";
            sql = String.Format(sql, _tableName, "SysID");
            OleDbCommand cmd = (OleDbCommand)PrepareTextCommand(sql);
            cmd.Parameters.AddWithValue("@SysID", sysID.ToString());
            cmd.ExecuteNonQuery();
        }

        #endregion

        #region Helper Methods

        /// <summary>
        /// An empty result throws only when _throwNoDataException is set; otherwise it returns
        /// false.
        /// </summary>
        private bool ProcessDataReader(OleDbDataReader reader)
        {
            if (!ProcessReader(reader))
            {
                if (_throwNoDataException)
                {
                    throw new AvLoadFailedException(this._tableName);   
                }
                return false;
            }

            return true;
        }

        /// <summary>
        /// New items are bound to this collection's server and marked Added so a later save inserts
        /// them rather than updating.
        /// </summary>
        protected override object AddNewCore()
        {
            IOleDbPersistentObject mySysInfo = (IOleDbPersistentObject)base.AddNewCore();

            mySysInfo.DBServer = _server;
            mySysInfo.RowState = DataRowState.Added;

            return mySysInfo;
        }

        #endregion
    }
}
