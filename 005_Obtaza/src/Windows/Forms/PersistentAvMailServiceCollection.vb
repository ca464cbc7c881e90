' Loads, deletes and creates mail-service records for a bound collection of T items, working
' through the server held by the base collection. Both Load overloads hand a SqlDataReader to the
' inherited ProcessReader, which fills the collection. Only the keyed load goes through
' ProcessDataReader, which can turn an empty result into an exception. New items made by the
' binding framework get the collection's server attached so they can persist themselves.
Namespace Windows.Forms
    
    Public Class PersistentAvMailServiceCollection(Of T)
        Inherits Obtaza.Data.Core.BaseDataObjectCollection(Of T)

        Public Sub New(ByVal serverConnection As Obtaza.Data.Core.ServerConnection)
            MyBase.New(serverConnection)
            _tableName = "[AvMailService]"
        End Sub
        

        Public Overloads Function Load() As Boolean
            Dim reader As SqlClient.SqlDataReader

            ' With no default order the stored procedure is used; otherwise _defaultOrderBy is
            ' appended verbatim, so it must hold a whole clause, e.g. "Order By Name" gives
            ' "Select * From [AvMailService] Order By Name".
            If _defaultOrderBy = String.Empty Then reader = _server.ExecuteProcAndReturnReader("avmailservice_SelectAll") _
            Else reader = DirectCast(PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy)), SqlClient.SqlCommand).ExecuteReader

            Return ProcessReader(reader)

        End Function
        ''' <summary>
        ''' Throws AvLoadFailedException on an empty or failed read only when _throwNoDataException
        ''' is set; otherwise returns False.
        ''' </summary>
        Private Function ProcessDataReader(ByVal reader As SqlClient.SqlDataReader) As Boolean
            If Not ProcessReader(reader) Then
                If _throwNoDataException Then Throw New Obtaza.Data.Core.AvLoadFailedException(_tableName)
                Return False
            Else
                Return True
            End If
        End Function
        Public Overloads Function Load(mailServiceID As Integer) As Boolean
            Dim dbcommand As SqlClient.SqlCommand

            dbcommand = PrepareSpCommand("avmailservice_SelectByDbKey")
            dbcommand.Parameters.Add("MailServiceID", SqlDbType.Int)
            dbcommand.Parameters("MailServiceID").Value = mailServiceID
            Return ProcessDataReader(dbcommand.ExecuteReader)

        End Function
        Public Sub Delete(mailServiceID As Integer)
            Dim nRows As Integer
            Dim dbcommand As SqlClient.SqlCommand

            dbcommand = PrepareSpCommand("avmailservice_DeleteByDbKey")
            dbcommand.Parameters.Add("MailServiceID", SqlDbType.Int)
            dbcommand.Parameters("MailServiceID").Value = mailServiceID
            nRows = dbcommand.ExecuteNonQuery()

        End Sub
        Protected Overrides Function AddNewCore() As Object
            Dim dataObject As Obtaza.Data.Core.IPersistentObject


            dataObject = DirectCast(MyBase.AddNewCore(), Obtaza.Data.Core.IPersistentObject)
            dataObject.DBServer = _server
            Return dataObject

        End Function
      

    End Class


End Namespace
