/*
 * A typed collection over the SysInfo table on a given OleDb server connection. It loads all rows,
 * or only those with one SysID, by passing a reader to the base class. It deletes rows by SysID
 * directly in the database and offers First for callers that expect one row. Items created through
 * AddNewCore get the collection's server and an Added state, so their Update inserts them.
 */
using Obtaza.Data.Core;
using System.Data;
using System.Data.OleDb;


namespace SageL50Shell.Core.ObjectStore.PersistentObjects
{
    internal class PersistentSysInfoCollection<T>: OleDbBaseDataObjectCollection<T>                                                    
    {
        
        #region Constructor
        public PersistentSysInfoCollection(OleDbServerConnection serverConnection)
            : base(serverConnection)
        {
            _tableName = "SysInfo";                                    
        }    
        #endregion

        #region Properties
        public T First
        {
            get
            {
                // Returns default(T) rather than throwing when nothing has been loaded.
                if (this.Items.Count == 0)                
                {
                    return default(T);
                }

                return this.Items[0];
            }
        }
        #endregion

        #region Public methods
        public bool Load()
        {
            OleDbDataReader reader = null;
            // The full load does not check _throwNoDataException and simply returns the base
            // result.
            reader = ((OleDbCommand)this.PrepareTextCommand(string.Format("Select * From {0} {1}", _tableName, _defaultOrderBy))).ExecuteReader();
            return base.ProcessReader(reader);
        }
        public bool Load(string sysID)
        {
            string strSQL = "Select * from {0} where {1}=?";
            strSQL = string.Format(strSQL, _tableName, PersistentSysInfo.FIELD_SYSID);
            OleDbCommand cmd = (OleDbCommand)this.PrepareTextCommand(strSQL);
            cmd.Parameters.AddWithValue(PersistentSysInfo.FIELD_SYSID, sysID.ToString());
            // The keyed load goes through ProcessDataReader, so no matching row either throws
            // AvLoadFailedException or returns false, depending on _throwNoDataException.
            return this.ProcessDataReader(cmd.ExecuteReader());

        }
        public void Delete(string sysID)
        {
            string strSQL = "Delete from {0} where {1}=?";
            strSQL = string.Format(strSQL, _tableName, PersistentSysInfo.FIELD_SYSID);
            OleDbCommand cmd = (OleDbCommand)this.PrepareTextCommand(strSQL);
            cmd.Parameters.AddWithValue(PersistentSysInfo.FIELD_SYSID, sysID.ToString());
            // Only the database is touched; items already loaded stay in the collection.
            cmd.ExecuteNonQuery();                     
        }
        #endregion
        
        #region Private methods

        private bool ProcessDataReader(OleDbDataReader reader)
        {
            bool success = base.ProcessReader(reader);
            if (!success)
            {
                //No row returned. Depends on the setting to decide
                if (this._throwNoDataException)
                {
                    throw new AvLoadFailedException(this._tableName);
                }
                else
                {
                    return false;
                }
            }
            return true;                        
        }
        #endregion
        #region Overrides
        protected override object AddNewCore()
        {
            IOleDbPersistentObject oSysInfo = (IOleDbPersistentObject)base.AddNewCore();
            oSysInfo.DBServer = this._server;
            // The Added state makes the item's Update build an INSERT.
            oSysInfo.RowState = DataRowState.Added;
            return oSysInfo;
        }
        #endregion
    }
}
