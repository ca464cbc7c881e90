
    Public Class DataField
        Inherits CodeBase.CollectionItemBase

#Region " Member Variables "
        Protected _fieldName As String = String.Empty
        Protected _fieldDataType As Type
        Protected _fieldOriginalValue As Object
        Protected _fieldCurrentValue As Object
        Protected _fieldIsDirty As Boolean = False
        Protected _fieldIsKey As Boolean = False
        Protected _fieldIsPopulated As Boolean = False
        Protected _canQuery As Boolean = False
        Protected _nullable As Boolean = True
        Protected _length As Integer = -1
        Protected _defaultValue As Object = Nothing
        Protected _fieldIsIdentity As Boolean = False
        Protected _fieldIsInPrimaryKey As Boolean = False
        Protected _brokenRules As BrokenRuleCollection
#End Region

#Region " Constructors & Distructors "
        Public Sub New()
            _brokenRules = New BrokenRuleCollection
        End Sub

        Public Sub New(ByVal fieldName As String, ByVal dataType As Type, Optional ByVal fieldIsKey As Boolean = False)
            MyBase.New(fieldName, fieldName)
            _brokenRules = New BrokenRuleCollection
            _fieldName = fieldName
            _fieldDataType = dataType
            _fieldIsKey = fieldIsKey
            _fieldIsPopulated = False
            If _fieldIsKey Then
                _nullable = False
                _fieldIsInPrimaryKey = True
            End If
            SetDefaultValue()
            _fieldIsPopulated = False
        End Sub
        Protected Overridable Sub SetDefaultValue()
            'Set data
            If Me.DataType Is GetType(String) Then
                Me.CurrentValue = String.Empty
                Me.OriginalValue = String.Empty
            ElseIf Me.DataType Is GetType(Int32) Then
                Me.CurrentValue = 0
                Me.OriginalValue = 0
            ElseIf Me.DataType Is GetType(Int64) Then
                Me.CurrentValue = 0L
                Me.OriginalValue = 0L
            ElseIf Me.DataType Is GetType(Decimal) Then
                Me.CurrentValue = Decimal.Zero
                Me.OriginalValue = Decimal.Zero
            ElseIf Me.DataType Is GetType(Double) Then
                Me.CurrentValue = 0.0
                Me.OriginalValue = 0.0
            ElseIf Me.DataType Is GetType(DateTime) Then
                Me.CurrentValue = DateTime.MinValue
                Me.OriginalValue = DateTime.MinValue
            ElseIf Me.DataType Is GetType(Boolean) Then
                Me.CurrentValue = False
                Me.OriginalValue = False
            End If
        End Sub
#End Region

#Region "Members Properties"

        Public Property BrokenRules() As BrokenRuleCollection
            Get
                Return _brokenRules
            End Get
            Set(ByVal value As BrokenRuleCollection)
                _brokenRules = value
            End Set
        End Property


        Public Property IsPopulated() As Boolean
            Get
                Return _fieldIsPopulated
            End Get
            Set(ByVal Value As Boolean)
                _fieldIsPopulated = Value
            End Set
        End Property

        Public Property IsIdentity() As Boolean
            Get
                Return _fieldIsIdentity
            End Get
            Set(ByVal Value As Boolean)
                _fieldIsIdentity = Value
            End Set
        End Property

        Public Property IsKeyField() As Boolean
            Get
                Return _fieldIsKey
            End Get
            Set(ByVal Value As Boolean)
                _fieldIsKey = Value
            End Set
        End Property

        Public Property InPrimaryKey() As Boolean
            Get
                Return _fieldIsInPrimaryKey
            End Get
            Set(ByVal Value As Boolean)
                _fieldIsInPrimaryKey = Value
            End Set
        End Property


        Public Property Nullable() As Boolean
            Get
                Return _nullable
            End Get
            Set(ByVal value As Boolean)
                _nullable = value
            End Set
        End Property

        Public Property FieldName() As String
            Get
                Return _fieldName
            End Get
            Set(ByVal Value As String)
                _fieldName = Value
            End Set
        End Property

        Public Property MaxLength() As Integer
            Get
                Return _length
            End Get
            Set(ByVal value As Integer)
                _length = value
            End Set
        End Property

        Public Property DataType() As Type
            Get
                Return _fieldDataType
            End Get
            Set(ByVal Value As Type)
                _fieldDataType = Value
            End Set
        End Property

        Public Property DefaultValue() As Object
            Get
                Return _defaultValue
            End Get
            Set(ByVal value As Object)
                _defaultValue = value
            End Set
        End Property

        Public Property CanQuery() As Boolean
            Get
                Return _canQuery
            End Get
            Set(ByVal Value As Boolean)
                _canQuery = Value
            End Set
        End Property

        ''' <summary>
        ''' Property holding information on the old value
        ''' </summary>
        ''' <remarks>
        ''' Field levels have no idea whether client code is in an edit transaction.
        ''' This property needs to be set properly for this property to be usable in SQL
        ''' update. The OriginalValue property for non-dirty fields should be equal to
        ''' the CurrentValue. this is  basically to handle the SQL def>> Set [field] = field
        ''' conditions, i.e. original and currentValue properties need to set in the setters or getters
        ''' only
        ''' </remarks>
        Public Property OriginalValue() As Object
            Get
                Return _fieldOriginalValue
            End Get
            Set(ByVal Value As Object)
                _fieldOriginalValue = Value
            End Set
        End Property

        Public Property CurrentValue() As Object
            Get
                Return _fieldCurrentValue
            End Get
            Set(ByVal Value As Object)
                _fieldCurrentValue = Value
                _fieldIsPopulated = True
            End Set
        End Property

        Public Property IsDirty() As Boolean
            Get
                Return _fieldIsDirty
            End Get
            Set(ByVal Value As Boolean)
                _fieldIsDirty = Value
            End Set
        End Property

#End Region

#Region "Methods"

        Public Overrides Function Copy() As CodeBase.CollectionItemBase
            Dim oDataField As New DataField(Me.FieldName, Me.DataType, Me.IsKeyField)
            oDataField._nullable = Me._nullable
            oDataField.CanQuery = Me._canQuery
            oDataField.CurrentValue = Me._fieldCurrentValue
            oDataField._fieldIsKey = Me._fieldIsKey
            oDataField._fieldIsPopulated = Me._fieldIsPopulated
            oDataField._fieldOriginalValue = Me._fieldOriginalValue
            oDataField._length = Me._length
            oDataField._defaultValue = Me._defaultValue
            oDataField._fieldIsIdentity = Me._fieldIsIdentity
            oDataField._fieldIsDirty = Me._fieldIsDirty
            oDataField._fieldIsInPrimaryKey = Me._fieldIsInPrimaryKey
            oDataField._brokenRules.AddRange(Me._brokenRules)
            Return oDataField
        End Function

#End Region

    End Class

