/*
 * Maps one row of the SysInfo table to three string fields, each a DataField holding current
 * value, original value, dirty flag and nullability. The constructor registers the fields with the
 * base list and gives them defaults. Populate loads a reader row and marks the object Unchanged.
 * Property setters report a Modified state when a value differs, and Update then chooses INSERT,
 * UPDATE or DELETE from the row state and runs it on the base connection's active connection and
 * transaction. After a write, the current SysID becomes the original, which is the key for the
 * next UPDATE.
 */
using System;
using System.Collections.Generic;
using Obtaza.CodeBase;
using Obtaza.Data.Core;
using System.Data.OleDb;
using System.Data;


namespace SageL50Shell.Core.ObjectStore.PersistentObjects
{
    internal class PersistentSysInfo : OleDbBaseDataObject
    {
        #region Constructor
        public PersistentSysInfo()
        {
            // Fields must be in _fields before ValidateField loops over them, and SetDefaults
            // gives each a non-null empty string so the ToString calls there do not fail on a new
            // object.
            this.InitializeDataFieldCollection();
            this.SetDefaults();
        }
        #endregion

        #region Properties
        public string SysID
        {
            get { return Convert.ToString(_sysID.CurrentValue); }
            // An equal value still sets IsDirty but skips DataStateChanged, so assigning "A" over
            // "A" leaves the row state as it was.
            set
            {
                if (Convert.ToString(_sysID.CurrentValue) != value)
                {
                    base.DataStateChanged(DataRowState.Modified, FIELD_SYSID);
                }
                _sysID.CurrentValue = value;
                _sysID.IsDirty = true;
            }
        }

        public string Description
        {
            get { return Convert.ToString(_description.CurrentValue); }
            set
            {
                if (Convert.ToString(_description.CurrentValue) != value)
                {
                    base.DataStateChanged(DataRowState.Modified, FIELD_DESCRIPTION);
                }
                _description.CurrentValue = value;
                _description.IsDirty = true;
            }
        }

        public string Version
        {
            get { return Convert.ToString(_version.CurrentValue); }
            set
            {
                if (Convert.ToString(_version.CurrentValue) != value)
                {
                    base.DataStateChanged(DataRowState.Modified, FIELD_VERSION);
                }
                _version.CurrentValue = value;
                _version.IsDirty = true;
            }
        }

        #endregion

        #region Protected Methods
        protected override void Populate(System.Data.OleDb.OleDbDataReader reader)        
        {

            // DBNull columns are skipped, so the field keeps its earlier value; on a fresh object
            // that is the empty-string default.
            if (!reader[FIELD_SYSID].Equals(DBNull.Value))
            {
                _sysID.CurrentValue = reader[FIELD_SYSID];
                _sysID.OriginalValue = reader[FIELD_SYSID];
            }

            if (!reader[FIELD_DESCRIPTION].Equals(DBNull.Value))
            {
                _description.CurrentValue = reader[FIELD_DESCRIPTION];
                _description.OriginalValue = reader[FIELD_DESCRIPTION];
            }

            if (!reader[FIELD_VERSION].Equals(DBNull.Value))
            {
                _version.CurrentValue = reader[FIELD_VERSION];
                _version.OriginalValue = reader[FIELD_VERSION];
            }
            // Marking the row Unchanged after loading makes an immediate Update a no-op.
            this._dataRowState = DataRowState.Unchanged;            
        }

        public override void Update()
        {
            if (this._dataRowState == DataRowState.Unchanged)
            {
                //No change. No need for an update
                return;
            }
            OleDbCommand cmd = new OleDbCommand();
            //Create the command object
            cmd.Connection = (OleDbConnection)base._serverConnection.ActiveConnection;
            cmd.CommandType = CommandType.Text;
            // Binding the connection's active transaction lets this write commit or roll back
            // together with other work on that connection.
            cmd.Transaction = (OleDbTransaction)base._serverConnection.ActiveTransaction;

            if (this._dataRowState == DataRowState.Added)
            {
                ValidateField();
                InitInsertCommand(cmd);
            }
            else if (_dataRowState == DataRowState.Modified)
            {
                ValidateField();
                InitUpdateCommand(cmd);                
            }
            else if (_dataRowState == DataRowState.Deleted)
            {
                // Deletes skip validation, so a row can be removed even when its fields would fail
                // the checks.
                InitDeleteCommand(cmd);
            }
            cmd.ExecuteNonQuery();
            this._dataRowState = DataRowState.Unchanged;
            // This runs only if ExecuteNonQuery did not throw, so a failed write keeps its state
            // and old key for a retry. Only SysID's original is refreshed, since it is the only
            // original value used in SQL.
            this._sysID.OriginalValue = this._sysID.CurrentValue;
        }
        #endregion

        #region Private methods
        protected virtual void OnAddingDataFieldToCollection(DataField field)
        {
            this._fields.Add(field);
        }
        protected void InitializeDataFieldCollection()
        {
           this.OnAddingDataFieldToCollection(_sysID);
           this.OnAddingDataFieldToCollection(_description);
           this.OnAddingDataFieldToCollection(_version);
        }
        /// <summary>
        /// Checks every field and gathers all problems before throwing a single
        /// AvValidationException. For example, SysID "  " and Version "" give two missing-data
        /// errors in one exception.
        /// </summary>
        protected virtual void ValidateField()
        {
            //validate all the non null fields
            bool hasError = false;
            List<AvDataException> exceptions = new List<AvDataException>();
            foreach (DataField field in _fields)
            {
                if (!field.Nullable)
                {
                    if (field.DataType == typeof(string))
                    {
                        if (field.CurrentValue.ToString().Trim() == string.Empty)
                        {
                            hasError = true;
                            exceptions.Add(new AvMissingDataException(field));
                        }                        
                    }
                    else if (field.DataType == typeof(DateTime))
                    {
                        if (MyDateTime.IsMinValue((DateTime)field.CurrentValue))
                        {
                            hasError = true;
                            exceptions.Add(new AvInvalidDataException(field));
                        }
                    }
                }
                
                // The length check also covers nullable fields; a MaxLength of -1 means no limit.
                if (field.DataType == typeof(string))
                {
                    if (field.MaxLength != -1 && field.CurrentValue.ToString().Length > field.MaxLength)
                    {
                        hasError = true;
                        exceptions.Add(new AvDataOverflowException(field));
                    }
                }
            }
            if (hasError)
            {
                throw new AvValidationException("Update", TABLE_NAME, exceptions);
            }
        }
        /// <summary>
        /// Set the default values.
        /// </summary>
        private void SetDefaults()
        {
            // SysID and Version are non-nullable and Description is nullable, so a new record must
            // have SysID and Version set before Update, or validation throws.
            this._sysID.CurrentValue = string.Empty;
            this._sysID.OriginalValue = this._sysID.CurrentValue;
            this._sysID.Nullable = false;
            this._sysID.IsIdentity = false;
            
            this._description.CurrentValue = string.Empty;
            this._description.OriginalValue = this._description.CurrentValue;
            this._description.Nullable = true;
            this._description.IsIdentity = false;
            
            this._version.CurrentValue = string.Empty;
            this._version.OriginalValue = this._version.CurrentValue;
            this._version.Nullable = false;
            this._version.IsIdentity = false;
            
        }
        private void InitInsertCommand(OleDbCommand cmd)
        {
            string strSQL = "INSERT INTO SysInfo (SysID,Description,Version) Values (?,?,?)";
            // OleDb binds ? placeholders by position, not by name, so these parameters must be
            // added in column order.
            cmd.Parameters.AddWithValue(FIELD_SYSID, this._sysID.CurrentValue.ToString());
            cmd.Parameters.AddWithValue(FIELD_DESCRIPTION, Convert.ToString(this._description.CurrentValue));
            cmd.Parameters.AddWithValue(FIELD_VERSION, Convert.ToString(this._version.CurrentValue));
            cmd.CommandText = strSQL;
        }
        private void InitUpdateCommand(OleDbCommand cmd)
        {
            // The loaded SysID is the key in the WHERE clause and is bound last to match the final
            // placeholder; changing the parameter order would update the wrong columns.
            string strSQL = "UPDATE SysInfo Set SysID=?, Description=?, Version=? where SysID=?";
            cmd.Parameters.AddWithValue(FIELD_SYSID, this._sysID.CurrentValue.ToString());
            cmd.Parameters.AddWithValue(FIELD_DESCRIPTION, Convert.ToString(this._description.CurrentValue));
            cmd.Parameters.AddWithValue(FIELD_VERSION, Convert.ToString(this._version.CurrentValue));
            cmd.Parameters.AddWithValue("Original" + FIELD_SYSID, Convert.ToString(this._sysID.OriginalValue));
            cmd.CommandText = strSQL;
        }
        private void InitDeleteCommand(OleDbCommand cmd)
        {
            string strSQL = "Delete from {0} where {1}=?";
            // With the bracketed table name this yields "Delete from [SysInfo] where SysID=?",
            // keyed on the current SysID.
            strSQL = string.Format(strSQL, TABLE_NAME, FIELD_SYSID);
            cmd.Parameters.AddWithValue(FIELD_SYSID, this._sysID.CurrentValue.ToString());
            cmd.CommandText = strSQL;
        }
        #endregion
        /// <summary>
        /// Renders any value convertible to DateTime as year-first text with a 24-hour clock.
        /// </summary>
        private string FormatSQLDate(object date)
        {
            return Convert.ToDateTime(date).ToString("yyyy-MM-dd HH:mm:ss");
        }
        private string FormatSQLString(object value)
        {
            // A null value becomes an empty string instead of throwing.
            if (value == null)
            {
                return string.Empty;
            }
            return FormatSQLString(value.ToString());
        }
        private string FormatSQLString(string value)
        {
            // Doubles each single quote, so it's becomes it''s, for use inside a quoted SQL
            // literal.
            value = value.Replace("'", "''");
            return value;
        }
        /***********************************************************
      * Init the Data fields to be used by the base class to 
      * identify the underlying database table/field.
      */
        #region Data Fields
        public const string TABLE_NAME = "[SysInfo]";        
        public const string FIELD_SYSID = "SysID";
        public const string FIELD_DESCRIPTION = "Description";
        public const string FIELD_VERSION = "Version";        
        /// <summary>
        /// Field initializers run before the constructor body, so these objects already exist when
        /// InitializeDataFieldCollection adds them.
        /// </summary>
        protected DataField _sysID = new DataField(PersistentSysInfo.FIELD_SYSID, typeof(String), true);
        protected DataField _description = new DataField(PersistentSysInfo.FIELD_DESCRIPTION, typeof(String), false);
        protected DataField _version = new DataField(PersistentSysInfo.FIELD_VERSION, typeof(String), false);
        #endregion
        /***********************************************************
         * END - Init the Data fields to be used by the base class to 
         * identify the underlying database table/field.
        */ 
            
    }
}
