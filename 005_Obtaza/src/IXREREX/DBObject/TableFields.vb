' List of a table's columns, filled from the OLE DB Columns schema in column order, with a second
' list created on demand that holds the primary-key columns.
Imports Obtaza
Imports System.Data.OleDb


Namespace Global.IXREREX.DBObject
    Friend Class TableFields : Inherits List(Of TableField)

#Region " Protected Members "

        Private _primaryKeys As TableFields

#End Region

#Region " Class Properties "

        Public ReadOnly Property PrimaryKeys() As TableFields
            Get
                ' The list is created on first read, so PrimaryKeys is never Nothing and is empty
                ' for a table without keys.
                If _primaryKeys Is Nothing Then
                    _primaryKeys = New TableFields
                End If
                Return _primaryKeys
            End Get
        End Property


#End Region


#Region "Class Methods"

        Public Sub Populate(ByVal table As Table)
            ' Restrictions go in catalog, schema, table, column order. Only the table name at
            ' index 2 is set, so every column of that table is returned.
            Dim restriction(3) As String
            restriction(2) = table.Name

            '// Get the field schema for the table
            Dim fieldSchema As DataTable = CType(ComponentManager.DataServer.ActiveConnection, OleDbConnection).GetSchema("Columns", restriction)

            Dim viewSchema As New DataView(fieldSchema)
            ' Rows are sorted by ORDINAL_POSITION, so Fields follow the table's column order and
            ' Fields(0) is its first column.
            viewSchema.Sort = "ORDINAL_POSITION"
            Dim sortedSchema As DataTable = viewSchema.ToTable

            For Each row As DataRow In sortedSchema.Rows

                Dim field As New TableField(table, row)

                If ComponentManager.IsPrimaryKey(table.Name, field.Name) Then
                    PrimaryKeys.Add(field)
                    field.IsPrimaryKey = True
                    ' Only key columns are checked. A key column whose COLUMN_FLAGS reads 90 is
                    ' marked IsAutoNumber, and other columns never are.
                    If row("COLUMN_FLAGS").ToString().ToLower() = "90" Then
                        field.IsAutoNumber = True
                    End If
                End If

                ' Key columns appear both in PrimaryKeys and in this list as the same object.
                Add(field)
            Next
        End Sub

#End Region


    End Class
End Namespace
