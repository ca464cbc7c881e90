''' <summary>
''' Records one validation failure: the record it belongs to, an exception carrying the message, the
''' field involved, and optionally a description and the checked object. The record ID is fixed at
''' construction, while the other values can be reassigned. Copy builds a new instance from the
''' current property values and passes the same exception and data source objects along rather than
''' duplicating them.
''' </summary>
Public Class BrokenRule
    Private _recordID As Integer
    Private _ruleException As Exception
    Private _description As String
    Private _sourceField As DataField
    Private _dataSource As Object

    Public ReadOnly Property RecordID() As Integer
        Get
            Return _recordID
        End Get
    End Property

    Public Property RuleException() As Exception
        Get
            Return _ruleException
        End Get
        Set(ByVal value As Exception)
            _ruleException = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    Public Property SourceField() As DataField
        Get
            Return _sourceField
        End Get
        Set(ByVal value As DataField)
            _sourceField = value
        End Set
    End Property

    Public Property DataSource As Object
        Get
            Return _dataSource
        End Get
        Set(ByVal value As Object)
            _dataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Description and DataSource stay Nothing with this constructor.
    ''' </summary>
    Public Sub New(ByVal recordID As Integer, ByVal exception As Exception, ByVal sourceField As DataField)
        Me._ruleException = exception
        Me._sourceField = sourceField
        Me._recordID = recordID
    End Sub

    Public Sub New(ByVal recordID As Integer, ByVal exception As Exception, ByVal sourceField As DataField, ByVal description As String, ByVal dataSource As Object)
        ' Delegates so the three common values are set in one place only.
        Me.New(recordID, exception, sourceField)
        Me._description = description
        Me._dataSource = dataSource
    End Sub

    Public Function Copy() As BrokenRule
        Return New BrokenRule(RecordID, RuleException, SourceField, Description, DataSource)
    End Function
End Class
