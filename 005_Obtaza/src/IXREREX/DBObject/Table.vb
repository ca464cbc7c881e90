' Represents one database table built from a tables-schema row and generates SQL text templates
' for it. The constructor rejects rows whose TABLE_TYPE is not a table and loads the columns
' through TableFields.Populate, which queries the shared ComponentManager connection, so that
' connection must be open first. The Script methods build select, insert and update text from
' Fields in column order. The TableField variants pass their own name, which adds a where clause
' ending in "= " with the value left to fill in.
Imports Obtaza
Imports System.Text

Namespace Global.IXREREX.DBObject
    Friend Class Table

#Region "Protected Class Members"
        Private _name As String
        Private _fields As TableFields

#End Region

#Region "Class Properties"

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property Fields() As TableFields
            Get
                Return Me._fields
            End Get
        End Property

#End Region

#Region "Constructor"

        Public Sub New(ByVal row As DataRow)
            ' The type comparison is case-insensitive, so "TABLE" is accepted; any other type,
            ' such as VIEW, throws.
            If row("TABLE_TYPE").ToString().ToLower() <> "table" Then
                Throw New Exception(String.Format("Invalid Object Type: {0}", row("TABLE_TYPE").ToString()))
            End If
            _name = row("TABLE_NAME").ToString()
            ' Fields is filled here, so constructing a Table runs a schema query for its columns.
            _fields = New TableFields()
            _fields.Populate(Me)
        End Sub

#End Region

#Region "Class Methods"

        Public Function SelectTop1000() As String
            ' The table name is inserted as it stands, without brackets or quoting.
            Dim script As String = "select top 1000 * from {0}"
            script = String.Format(script, _name)
            Return script
        End Function

        Public Function ScriptSelect() As String
            Return ScriptSelect(String.Empty)
        End Function

        Public Function ScriptSelect(ByVal fieldName As String) As String
            Dim builder As New StringBuilder()
            ' Requires at least one field. The first field starts the list, and the loop appends
            ' the others with ", ", skipping the first by reference. For table Customer with
            ' fields Id and Name and fieldName Id, the output is "select", a tab, "Id, Name"; then
            ' "from", a tab, "Customer"; then "where", a tab, "Id = ".
            builder.Append(String.Format("select" & vbTab & "{0}", Me.Fields(0).Name))
            For Each field As TableField In Me.Fields
                If field IsNot Me.Fields(0) Then
                    builder.Append(String.Format(", {0}", field.Name))
                End If
            Next
            builder.AppendLine()
            builder.AppendLine(String.Format("from" & vbTab & "{0}", Me.Name))
            If Not String.IsNullOrEmpty(fieldName) Then
                builder.AppendLine(String.Format("where" & vbTab & "{0} = ", fieldName))
            End If
            Return builder.ToString()
        End Function

        Public Function ScriptInsert() As String
            Return ScriptInsert(String.Empty)
        End Function

        Public Function ScriptInsert(ByVal fieldName As String) As String
            Dim builder As New StringBuilder()
            ' The column list is built the same way as in ScriptSelect, and the Values list is
            ' emitted empty.
            builder.Append(String.Format("insert into {0} ({1}", Me.Name, Me.Fields(0).Name))
            For Each field As TableField In Me.Fields
                If field IsNot Me.Fields(0) Then
                    builder.Append(String.Format(", {0}", field.Name))
                End If
            Next
            builder.Append(")")
            builder.AppendLine()
            builder.Append("Values (     )")
            ' A table without primary keys keeps every column in the list.
            If Me.Fields.PrimaryKeys.Count = 0 Then
                Return builder.ToString()
            End If
            ' Removes the first key's whole "name," list entry so the key is left out. For example,
            ' (Id, CustomerId, Name) becomes ( CustomerId, Name). A key in the last position has no
            ' trailing comma and stays.
            Return RegularExpressions.Regex.Replace(builder.ToString(), String.Format("(?<=\(|, ){0},", RegularExpressions.Regex.Escape(Me.Fields.PrimaryKeys(0).Name)), String.Empty)
        End Function

        Public Function ScriptUpdate() As String
            Return ScriptUpdate(String.Empty)
        End Function

        ''' <summary>
        ''' Built like ScriptSelect: every field but the primary keys in the set list with its value
        ''' left blank, and with a field name a where clause ending at "= ".
        ''' </summary>
        Public Function ScriptUpdate(ByVal fieldName As String) As String
            Dim builder As New StringBuilder()
            builder.AppendLine(String.Format("update" & vbTab & "{0}", Me.Name))
            ' The separator starts as "set" plus a tab and becomes ", " after the first non-key
            ' field. With key Id and fields Name and City, the set line reads "set", a tab, "Name
            ' = , City = ". If every field is a key, only an empty line follows the update line.
            Dim separator As String = "set" & vbTab
            For Each field As TableField In Me.Fields
                If Not field.IsPrimaryKey Then
                    builder.Append(String.Format("{0}{1} = ", separator, field.Name))
                    separator = ", "
                End If
            Next
            builder.AppendLine()
            If Not String.IsNullOrEmpty(fieldName) Then
                builder.AppendLine(String.Format("where" & vbTab & "{0} = ", fieldName))
            End If
            Return builder.ToString()
        End Function

#End Region
    End Class
End Namespace
