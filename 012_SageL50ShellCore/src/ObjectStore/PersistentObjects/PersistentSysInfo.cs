/*
 * Maps one row of the SysInfo table (SysID, Description, Version) onto an OLE DB data object. The
 * constructor registers the three DataFields and fills them with empty strings. Populate loads a
 * row from a reader and marks it Unchanged, and the property setters mark it Modified. Update
 * turns the current row state into an INSERT, UPDATE or DELETE, runs it on the base connection's
 * active connection and transaction, and validates inserts and updates first. SysID's original
 * value is kept so that an UPDATE can still find a row whose key was changed.
 */
using System;
using System.Data;
using System.Data.OleDb;
using Obtaza.CodeBase;

namespace SageL50Shell.Core.ObjectStore.PersistentObjects
{
	//********************************************************** 
	// Class Name : SageL50Shell.Core.ObjectStore.PersistentSysInfo
	//********************************************************** 
	internal class PersistentSysInfo : Obtaza.Data.Core.OleDbBaseDataObject
	{
		#region Constants Declaration

		public const string TABLE_NAME="[SysInfo]";
		public const string FIELD_SYSID="SysID";
		public const string FIELD_DESCRIPTION="Description";
		public const string FIELD_VERSION="Version";

		#endregion
	
		#region Data Declaration

		protected Obtaza.Data.Core.DataField _sysID = new Obtaza.Data.Core.DataField(FIELD_SYSID,typeof(string),true);
		protected Obtaza.Data.Core.DataField _description = new Obtaza.Data.Core.DataField(FIELD_DESCRIPTION,typeof(string),false);
		protected Obtaza.Data.Core.DataField _version = new Obtaza.Data.Core.DataField(FIELD_VERSION,typeof(string),false);

		#endregion

		#region  Constructors
		//-------------------------------------------------------
		public PersistentSysInfo()
		{
			// Registration must come first because ValidateField walks the _fields collection, so
			// a field left out would never be validated.
			InitializeDataFieldCollection();
			SetDefaults();
		}

		#endregion

		#region Public Properties
		//-------------------------------------------------------
		public string SysID
		{
			get{return Convert.ToString(_sysID.CurrentValue);}
			set
			{
				// DataStateChanged runs only when the text differs, but the value is stored and
				// flagged dirty every time; setting "A" over "A" marks the field dirty without
				// changing the row state.
				if(Convert.ToString(_sysID.CurrentValue)!=value)
				{
					DataStateChanged(DataRowState.Modified,FIELD_SYSID);
				}
                _sysID.CurrentValue = value;
				_sysID.IsDirty = true;
			}
		}
		//-------------------------------------------------------
		public string Description
		{
			get{return Convert.ToString(_description.CurrentValue);}
			set
			{
				if(Convert.ToString(_description.CurrentValue)!=value)
				{
					DataStateChanged(DataRowState.Modified,FIELD_DESCRIPTION);
				}
                _description.CurrentValue = value;
				_description.IsDirty = true;
			}
		}
		//-------------------------------------------------------
		public string Version
		{
			get{return Convert.ToString(_version.CurrentValue);}
			set
			{
				if(Convert.ToString(_version.CurrentValue)!=value)
				{
					DataStateChanged(DataRowState.Modified,FIELD_VERSION);
				}
                _version.CurrentValue = value;
				_version.IsDirty = true;
			}
		}
		#endregion

		#region Protected Methods
		//-------------------------------------------------------
		protected override void Populate(OleDbDataReader reader)
		{
			// DBNull columns are skipped, so they keep whatever the field already held, which on a
			// new object is the empty string from SetDefaults.
			if (!object.ReferenceEquals(reader[FIELD_SYSID],DBNull.Value))
			{
				_sysID.CurrentValue = reader[FIELD_SYSID];
				_sysID.OriginalValue = reader[FIELD_SYSID];
			}
			if (!object.ReferenceEquals(reader[FIELD_DESCRIPTION],DBNull.Value))
			{
				_description.CurrentValue = reader[FIELD_DESCRIPTION];
				_description.OriginalValue = reader[FIELD_DESCRIPTION];
			}
			if (!object.ReferenceEquals(reader[FIELD_VERSION],DBNull.Value))
			{
				_version.CurrentValue = reader[FIELD_VERSION];
				_version.OriginalValue = reader[FIELD_VERSION];
			}
			// With the row marked Unchanged, a later Update does nothing until a setter changes a
			// value.
			_dataRowState = DataRowState.Unchanged;
		}

		#endregion
	
		#region Public Methods
		//-------------------------------------------------------
		public override void Update()
		{
			if (_dataRowState == DataRowState.Unchanged) return;

			// Connection and transaction come from the base class's server connection, so that
			// connection must already be open, and the command joins any active transaction.
			OleDbCommand myCommand = new OleDbCommand();
			myCommand.Connection =(OleDbConnection)_serverConnection.ActiveConnection;
			myCommand.CommandType = CommandType.Text;
			myCommand.Transaction = (OleDbTransaction)_serverConnection.ActiveTransaction;

			if (_dataRowState == DataRowState.Added)
			{
				// Inserts and updates are validated before any parameters are bound, while deletes
				// skip validation, so a row with invalid values can still be removed.
				ValidateField();
				InitInsertCommand(myCommand);
			}
			else if (_dataRowState == DataRowState.Modified)
			{
				ValidateField();
				InitUpdateCommand(myCommand);
			}
			else if (_dataRowState == DataRowState.Deleted)
			{
				InitDeleteCommand(myCommand);
			}
			// A validation or database exception propagates from here before the row state is
			// reset, so the row keeps its pending state and Update can be called again.
			myCommand.ExecuteNonQuery();

			_dataRowState = DataRowState.Unchanged;
			// Only SysID's original value is refreshed: after renaming "S1" to "S2", the next
			// UPDATE filters on "S2", which matches the row just written.
			_sysID.OriginalValue = _sysID.CurrentValue;
		}
        #endregion

        #region Protected Methods
        //-------------------------------------------------------
        protected virtual void OnAddingDataFieldToCollection(Obtaza.Data.Core.DataField field)
        {
            // Virtual so a subclass can intercept each field as it is registered; the base
            // implementation adds it to the shared _fields list.
            _fields.Add(field);
        }
        //-------------------------------------------------------
        protected void InitializeDataFieldCollection()
        {
            OnAddingDataFieldToCollection(_sysID);
            OnAddingDataFieldToCollection(_description);
            OnAddingDataFieldToCollection(_version);
        }
        //-------------------------------------------------------
        protected virtual void ValidateField()
        {
            bool isError=false;
            System.Collections.Generic.List<Obtaza.Data.Core.AvDataException> errors =
            new System.Collections.Generic.List<Obtaza.Data.Core.AvDataException>();
            foreach (Obtaza.Data.Core.DataField myField in _fields)
            {
                // A non-nullable string fails when it is blank after trimming, so "  " counts as
                // missing, and a non-nullable DateTime fails when MyDateTime.IsMinValue reports
                // it. With the defaults, SysID and Version are required and Description may be
                // empty.
                if (!myField.Nullable)
                {
                    if (object.ReferenceEquals(myField.DataType, typeof(string)))
                    {
                        if (myField.CurrentValue.ToString().Trim() == string.Empty)
                        {
                            isError = true;
                            errors.Add(new Obtaza.Data.Core.AvMissingDataException(myField));
                        }
                    }
                    else if (object.ReferenceEquals(myField.DataType, typeof(DateTime)))
                    {
                        if (MyDateTime.IsMinValue((DateTime)myField.CurrentValue))
                        {
                            isError = true;
                            errors.Add(new Obtaza.Data.Core.AvInvalidDataException(myField));
                        }
                    }
                }
                // The length check applies to every string field, nullable or not, whenever
                // MaxLength is not -1; a MaxLength of 10 rejects an 11-character value.
                if (object.ReferenceEquals(myField.DataType, typeof(string)) && myField.MaxLength != -1)
                {
                    if (myField.CurrentValue.ToString().Length > myField.MaxLength)
                    {
                        isError = true;
                        errors.Add(new Obtaza.Data.Core.AvDataOverflowException(myField));
                    }

                }
            }
            // All failures are collected first, so a single AvValidationException reports every
            // bad field at once.
            if (isError)
            {
                throw new Obtaza.Data.Core.AvValidationException("Update", TABLE_NAME, errors);
            }
        }

        #endregion

		#region Private Methods
		//-------------------------------------------------------
		private void SetDefaults()
		{
			_sysID.CurrentValue = string.Empty;
			_sysID.OriginalValue = _sysID.CurrentValue;
			// These Nullable flags drive ValidateField: false makes an empty SysID or Version an
			// error on insert or update.
			_sysID.Nullable = false;
			_sysID.IsIdentity = false;
			_description.CurrentValue = string.Empty;
			_description.OriginalValue = _description.CurrentValue;
			_description.Nullable = true;
			_description.IsIdentity = false;
			_version.CurrentValue = string.Empty;
			_version.OriginalValue = _version.CurrentValue;
			_version.Nullable = false;
			_version.IsIdentity = false;
		}
		//-------------------------------------------------------
		private void InitInsertCommand(OleDbCommand cmd)
		{
			// OLE DB binds "?" placeholders by position rather than by name, so the parameters
			// must be added in the same order as the columns.
			string stmt = "INSERT INTO SysInfo (SysID,Description,Version) Values (?,?,?)";
			cmd.Parameters.AddWithValue(FIELD_SYSID, _sysID.CurrentValue.ToString());
			cmd.Parameters.AddWithValue(FIELD_DESCRIPTION, Convert.ToString(_description.CurrentValue));
			cmd.Parameters.AddWithValue(FIELD_VERSION, Convert.ToString(_version.CurrentValue));
			cmd.CommandText =  stmt;
		}
		//-------------------------------------------------------
		private void InitUpdateCommand(OleDbCommand cmd)
		{
			string stmt = "UPDATE SysInfo Set SysID=?, Description=?, Version=? where SysID=?";
			// The original SysID is added last here because its "?" comes last, in the WHERE clause.
			cmd.Parameters.AddWithValue(FIELD_SYSID, _sysID.CurrentValue.ToString());
			cmd.Parameters.AddWithValue(FIELD_DESCRIPTION, Convert.ToString(_description.CurrentValue));
			cmd.Parameters.AddWithValue(FIELD_VERSION, Convert.ToString(_version.CurrentValue));
			cmd.Parameters.AddWithValue("Original" + FIELD_SYSID, Convert.ToString(_sysID.OriginalValue));
			cmd.CommandText = stmt;
		}
		//-------------------------------------------------------
		private void InitDeleteCommand(OleDbCommand cmd)
		{
			string stmt = "Delete from {0} where {1}=?";
			// Only the key value is passed as a parameter, and the row is matched on the current
			// SysID, not on the original value that UPDATE uses.
			stmt = string.Format(stmt,TABLE_NAME,FIELD_SYSID);
			cmd.Parameters.AddWithValue(FIELD_SYSID, _sysID.CurrentValue.ToString());
			cmd.CommandText = stmt;
		}
		//-------------------------------------------------------
		private string FormatSQLDate(object date)
		{
			return Convert.ToDateTime(date).ToString("yyyy-MM-dd HH:mm:ss");
		}
		//-------------------------------------------------------
		private string FormatSQLString(object value)
		{
			// A null object becomes an empty string; any other value is converted with ToString
			// and has each single quote doubled, so it's becomes it''s.
			if (Object.ReferenceEquals(value, null))
			{
				return string.Empty;
			}
			return FormatSQLString(value.ToString());
		}
		//-------------------------------------------------------
		private string FormatSQLString(string value)
		{
			value = value.Replace("'", "''");
			return value;
		}

		#endregion

	}
}
