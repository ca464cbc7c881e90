' Loads, deletes and creates field-setting records for a bound collection of T items, using the
' same table name that PersistentSysFieldSetting declares. Loads hand a SqlDataReader to the
' inherited ProcessReader. Only the keyed load routes through ProcessDataReader, which may raise
' an exception on an empty result.
Namespace Windows.Forms
    Public Class PersistentSysFieldSettingCollection(Of T)
        Inherits Obtaza.Data.Core.BaseDataObjectCollection(Of T)

        Public Sub New(ByVal serverConnection As Obtaza.Data.Core.ServerConnection)
            MyBase.New(serverConnection)
            _tableName = PersistentSysFieldSetting.TABLE_NAME
        End Sub

        ''' <summary>
        ''' Returns ProcessReader's result directly, so an empty table gives False without
        ''' consulting _throwNoDataException.
        ''' </summary>
        Public Overloads Function Load() As Boolean
            Dim reader As SqlClient.SqlDataReader

            If _defaultOrderBy = String.Empty Then
                reader = _server.ExecuteProcAndReturnReader("sysfieldsetting_SelectAll")
            Else
                ' _defaultOrderBy is appended as-is after the table name, so it must hold the full
                ' clause, for example "Order By FieldName".
                reader = DirectCast(PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy)), SqlClient.SqlCommand).ExecuteReader
            End If

            Return ProcessReader(reader)

        End Function
        Private Function ProcessDataReader(ByVal reader As SqlClient.SqlDataReader) As Boolean
            If Not ProcessReader(reader) Then
                If _throwNoDataException Then Throw New Obtaza.Data.Core.AvLoadFailedException(_tableName)
                Return False
            Else
                Return True
            End If
        End Function
        Public Overloads Function Load(ByVal sysFieldSettingID As Int64) As Boolean
            Dim dbcommand As SqlClient.SqlCommand
            dbcommand = PrepareSpCommand("sysfieldsetting_SelectByDbKey")
            dbcommand.Parameters.Add("SysFieldSettingID", SqlDbType.BigInt)
            dbcommand.Parameters("SysFieldSettingID").Value = sysFieldSettingID
            Return ProcessDataReader(dbcommand.ExecuteReader)

        End Function
        ''' <summary>
        ''' Deletes through the stored procedure only; items already loaded in the collection are
        ''' left in place.
        ''' </summary>
        Public Sub Delete(ByVal sysFieldSettingID As Int64)
            Dim nRows As Integer
            Dim dbcommand As SqlClient.SqlCommand

            dbcommand = PrepareSpCommand("sysfieldsetting_DeleteByDbKey")
            dbcommand.Parameters.Add("SysFieldSettingID", SqlDbType.BigInt)
            dbcommand.Parameters("SysFieldSettingID").Value = sysFieldSettingID
            nRows = dbcommand.ExecuteNonQuery()

        End Sub
        Protected Overrides Function AddNewCore() As Object
            Dim dataObject As Obtaza.Data.Core.IPersistentObject


            ' CType throws InvalidCastException if T does not implement IPersistentObject; the
            ' attached server lets the new item persist itself.
            dataObject = CType(MyBase.AddNewCore(), Obtaza.Data.Core.IPersistentObject)
            dataObject.DBServer = _server
            Return dataObject

        End Function

    End Class
End Namespace
