' Describes one table column built from a row of the OLE DB Columns schema. It keeps the raw row
' and decodes the name, .NET type name, default, nullability and maximum length. The type name
' comes from ComponentManager.GetDataType, so the connection and its cached data-type schema must
' already be loaded. TableFields sets IsPrimaryKey and IsAutoNumber after construction. The helper
' methods turn the column into names and default-value text, and the Script methods forward to the
' owning Table with this column's name.
Imports Obtaza
Namespace Global.IXREREX.DBObject
    Friend Class TableField

#Region "Protected Members"
        Private _table As Table
        Private _name As String
        Private _dataType As String
        Private _hasDefault As Boolean
        Private _defaultValue As String
        Private _nullable As Boolean
        Private _maxLenght As Integer
        Private _rawData As DataRow
        Private _isPrimaryKey As Boolean
        Private _isAutoNumber As Boolean
#End Region

#Region "Class Properties"

        Public ReadOnly Property Table() As Table
            Get
                Return _table
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property DataType() As String
            Get
                Return _dataType
            End Get
        End Property

        Public ReadOnly Property HasDefault() As Boolean
            Get
                Return _hasDefault
            End Get
        End Property

        Public ReadOnly Property DefaultValue() As String
            Get
                Return Me._defaultValue
            End Get
        End Property

        Public ReadOnly Property Nullable() As Boolean
            Get
                Return Me._nullable
            End Get
        End Property

        Public ReadOnly Property MaxLenght() As Integer
            Get
                Return Me._maxLenght
            End Get
        End Property

        Public ReadOnly Property RawData() As DataRow
            Get
                Return Me._rawData
            End Get
        End Property

        Public Property IsPrimaryKey() As Boolean
            Get
                Return _isPrimaryKey
            End Get
            Set(ByVal value As Boolean)
                _isPrimaryKey = value
            End Set
        End Property

        Public Property IsAutoNumber() As Boolean
            Get
                Return _isAutoNumber
            End Get
            Set(ByVal value As Boolean)
                _isAutoNumber = value
            End Set
        End Property

#End Region

#Region "Constructor"

        Public Sub New(ByVal table As Table, ByVal rawData As DataRow)
            _table = table
            _rawData = rawData
            _name = _rawData("COLUMN_NAME").ToString()
            ' DATA_TYPE holds the native type code that GetDataType maps. When nothing matches,
            ' the type is an empty string, GetCSDataType is empty too, and GetDefault falls
            ' through to "null".
            _dataType = ComponentManager.GetDataType(_rawData("DATA_TYPE").ToString())
            ' Convert.ToBoolean throws on DBNull, so this row must carry a real COLUMN_HASDEFAULT
            ' value.
            _hasDefault = Convert.ToBoolean(_rawData("COLUMN_HASDEFAULT"))
            ' With no default in the schema, DefaultValue stays Nothing.
            If Not _rawData.IsNull("COLUMN_DEFAULT") Then
                _defaultValue = _rawData("COLUMN_DEFAULT").ToString()
            End If

            ' A null CHARACTER_MAXIMUM_LENGTH, which is normal for non-character columns, leaves
            ' MaxLenght at 0.
            If Not _rawData.IsNull("CHARACTER_MAXIMUM_LENGTH") Then
                _maxLenght = Convert.ToInt32(_rawData("CHARACTER_MAXIMUM_LENGTH"))
            End If
            ' IS_NULLABLE is compared as lowercase text, so a Boolean True and the string "true"
            ' both count; any other value leaves Nullable False.
            If _rawData("IS_NULLABLE").ToString().ToLower() = "true" Then
                _nullable = True
            End If
        End Sub

#End Region

#Region "Class Methods"

        Public Function GetConstantName() As String
            ' For example, CustomerId gives FIELD_CUSTOMERID.
            Return "FIELD_" + Me.Name.ToUpper()
        End Function

        Public Function GetProtectedVariableName() As String
            Dim nameString As String = "_"
            ' Only the first character is lowercased, so CustomerId becomes _customerId. An empty
            ' name makes Substring throw.
            nameString += (Name.Substring(0, 1).ToLower() + Me.Name.Substring(1))
            Return nameString

        End Function

        Public Function GetCSDataType() As String
            ' Removes every "System." occurrence, so System.Int32 becomes Int32.
            Return DataType.Replace("System.", "")
        End Function

        Public Function GetDefault() As String
            ' A column with a schema default returns that text unchanged, even when it is Nothing.
            ' Otherwise a type-based literal is returned: Int16, Int32, Int64 and Double give "0",
            ' while types not listed, such as Decimal, give "null".
            If HasDefault Then
                Return DefaultValue
            Else
                Select Case Me.DataType
                    Case "System.String"
                        Return "string.Empty"
                    Case "System.Int16", "System.Int32", "System.Int64", "System.Double"
                        Return "0"
                    Case "System.DateTime"
                        Return "Obtaza.CodeBase.MyDateTime.MinValue"
                    Case "System.Boolean"
                        Return "false"
                    Case Else
                        Return "null"
                End Select
            End If
        End Function

        Public Function ScriptSelect() As String
            ' Passes this column's name, so the script ends with a where clause on this column.
            Return Table.ScriptSelect(Name)
        End Function

        Public Function ScriptInsert() As String
            Return Table.ScriptInsert(Name)
        End Function

        Public Function ScriptUpdate() As String
            Return Table.ScriptUpdate(Name)
        End Function

#End Region
    End Class
End Namespace
