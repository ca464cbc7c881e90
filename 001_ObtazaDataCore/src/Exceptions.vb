' Defines the exceptions the data layer raises for updates on views, invalid, oversized or missing
' field values, grouped validation failures, loads or queries that return no rows, and
' unique-constraint violations. The field-level types derive from AvDataException, which keeps the
' offending DataField. Each Message is built from that field's name, current value or maximum
' length at the moment Message is read. AvValidationException gathers several field exceptions
' into one, and the table-based types carry no field at all. AvConstraintViolationException wraps
' a lower-level exception and tries to pull a constraint and field name out of its text to give a
' friendlier message.
Imports System.Text
#Region " Update Not Supported For View Exception "
    ''' -----------------------------------------------------------------------------
    ''' Class:	AvUpdateNotSupportedForViewException
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Raised when a user attempts to Update/Save changes to a View based class
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Class AvUpdateNotSupportedForViewException : Inherits Obtaza.CodeBase.AvException
#Region " Overriden Properties "
        ''' <summary>
        ''' The text is fixed because the class holds no state, so every instance reports the same
        ''' message.
        ''' </summary>
        Public Overrides ReadOnly Property Message() As String
            Get
                Return ("Update method invoked on a View Class. Update is not supported for views.")
            End Get
        End Property
#End Region
    End Class
#End Region

#Region " AvDataException "
    ''' -----------------------------------------------------------------------------
    ''' Class:	AvDataException
    ''' 
    ''' -----------------------------------------------------------------------------
    Public Class AvDataException : Inherits Obtaza.CodeBase.AvException
#Region " Member Variables "
        ''' <summary>
        ''' Protected so that subclasses can build Message from the field's name, value and maximum
        ''' length. It is Nothing for the validation, load-failed and no-records exceptions, which
        ''' pass Nothing to this constructor.
        ''' </summary>
        Protected _field As DataField
#End Region

#Region " Constructor "
        Public Sub New(ByVal field As DataField)
            MyBase.New()
            Me._field = field
        End Sub
#End Region

#Region " Exposed Functions "
        ''' <summary>
        ''' Lets handlers see which field failed. It returns exactly what was passed to the
        ''' constructor, including Nothing.
        ''' </summary>
        Public ReadOnly Property DataField() As DataField
            Get
                Return (Me._field)
            End Get
        End Property
#End Region
    End Class
#End Region

#Region " AvInvalidDataException Class "
    ''' -----------------------------------------------------------------------------
    ''' Class	 : AvInvalidDataException
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' given when the user passes invalid data to a data class 
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Class AvInvalidDataException : Inherits AvDataException

#Region " Constructor "
        Public Sub New(ByVal field As DataField)
            MyBase.New(field)
        End Sub
#End Region

#Region " Overriden Functions "
        Public Overrides ReadOnly Property Message() As String
            Get
                ' Formatted when Message is read, not when the exception is thrown, so it shows
                ' the field's CurrentValue at that moment. For example, value "abc" on field "Age"
                ' gives "A value of 'abc' specified for 'Age' is not valid for this field".
                Return (String.Format("A value of '{0}' specified for '{1}' is not valid for this field", Me._field.CurrentValue, Me._field.FieldName))
            End Get
        End Property
#End Region
    End Class
#End Region

#Region " AvDataOverflowException Class "
    ''' -----------------------------------------------------------------------------
    ''' Class	 : AvDataOverflowException
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' raised when the data being set is greater than that supported by a field
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Class AvDataOverflowException : Inherits AvDataException

#Region " Constructor "
        Public Sub New(ByVal field As DataField)
            MyBase.New(field)
        End Sub
#End Region

#Region " Overriden Functions "
        Public Overrides ReadOnly Property Message() As String
            Get
                ' For example, "Value 'ABCDEF' specified for field Code exceeds the maximum length
                ' [5] allowed for this field".
                Return (String.Format("Value '{0}' specified for field {1} exceeds the maximum length [{2}] allowed for this field", Me._field.CurrentValue, Me._field.FieldName, Me._field.MaxLength))
            End Get
        End Property
#End Region
    End Class
#End Region

#Region " AvMissingDataException Class "
    ''' -----------------------------------------------------------------------------
    ''' Class	 : AvMissingDataException
    ''' 
    ''' -----------------------------------------------------------------------------
    Public Class AvMissingDataException : Inherits AvDataException

#Region " Constructor "
        Public Sub New(ByVal field As DataField)
            MyBase.New(field)
        End Sub
#End Region

#Region " Overriden Functions"
        Public Overrides ReadOnly Property Message() As String
            Get
                Return (String.Format("Value for mandatory field '{0}' was not specified", Me._field.FieldName))
            End Get
        End Property
#End Region
    End Class
#End Region

#Region " AvValidationException "
    ''' -----------------------------------------------------------------------------
    ''' Class:	AvValidationException
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' raised during business object creation and editing when validation fails for 
    ''' one of the aggregated objects. Will contain a list of data exceptions that 
    ''' led to the validation failure.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Class AvValidationException : Inherits AvDataException
#Region " Member Variables "
        Private _methodName As String
        Private _className As String
        ''' <summary>
        ''' The constructor replaces this list with the caller's list, so ExceptionList exposes that
        ''' same list object rather than a copy.
        ''' </summary>
        Private _exceptionList As New List(Of AvDataException)
#End Region

#Region " Public Properties "
        Public ReadOnly Property ExceptionList() As List(Of AvDataException)
            Get
                Return (Me._exceptionList)
            End Get
        End Property
#End Region

#Region " Constructors "
        Public Sub New(ByVal methodName As String, ByVal className As String, ByVal exceptionList As List(Of AvDataException))
            ' No single field caused the failure, so DataField returns Nothing here and the
            ' per-field details live in ExceptionList.
            MyBase.New(Nothing)
            Me._methodName = methodName
            Me._className = className
            Me._exceptionList = exceptionList
        End Sub
#End Region

#Region " Overriden Properties "
        Public Overrides ReadOnly Property Message() As String
            Get
                ' Names only the method and class, so callers must read ExceptionList or ToString
                ' for the individual field errors.
                Return (String.Format("Validation check failed for method call '{0}' on class '{1}'. For a list of exception use the ExceptionList property", Me._methodName, Me._className))
            End Get
        End Property

        ''' <summary>
        ''' Puts each collected exception's Message on its own line, one line per failed field. An
        ''' empty list gives an empty string.
        ''' </summary>
        Public ReadOnly Property ToString()
            Get
                Dim msg As New System.Text.StringBuilder
                For Each ex As Exception In ExceptionList
                    msg.AppendLine(ex.Message)
                Next
                Return (msg.ToString)
            End Get
        End Property
#End Region
    End Class
#End Region

#Region " AvLoadFailedException "
    ''' -----------------------------------------------------------------------------
    ''' Class:	AvLoadFailedException
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' raised when the Load method on a class fails and returns no records
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Class AvLoadFailedException : Inherits AvDataException
#Region " Member Variables "
        Private _tableName As String
        Private _methodName As String
        Private _className As String
#End Region

#Region " Exposed Constructor "
        ''' <summary>
        ''' The failure belongs to a table, not a field, so only the table name is kept and the base
        ''' receives Nothing.
        ''' </summary>
        Public Sub New(ByVal tableName As String)
            MyBase.New(Nothing)
            Me._tableName = tableName
        End Sub
#End Region

#Region " Overriden Properties "
        Public Overrides ReadOnly Property Message() As String
            Get
                ' For example, table "Customers" gives "Load method returned no records from table
                ' 'Customers'".
                Return (String.Format(String.Format("Load method returned no records from table '{0}'", Me._tableName)))
            End Get
        End Property
#End Region

    End Class
#End Region

#Region " AvNoRecordsFoundException "
    ''' <summary>
    ''' Reports a query that matched no rows in the named table, and like the load exception it
    ''' carries no field.
    ''' </summary>
    Public Class AvNoRecordsFoundException : Inherits AvDataException
#Region " Member Variables "
        Private _tableName As String
#End Region

#Region " Exposed Constructor "
        Public Sub New(ByVal tableName As String)
            MyBase.New(Nothing)
            Me._tableName = tableName
        End Sub
#End Region

#Region " Overriden Properties "
        Public Overrides ReadOnly Property Message() As String
            Get
                Return (String.Format(String.Format("No records were found in table '{0}' for the specified query", Me._tableName)))
            End Get
        End Property
#End Region
    End Class
#End Region

#Region " AvConstraintViolationException "
    ''' <summary>
    ''' Inherits Exception directly rather than AvException, so handlers that catch AvException or
    ''' AvDataException do not catch this type.
    ''' </summary>
    Public Class AvConstraintViolationException : Inherits Exception
#Region " Member Variables "
        Private _originalException As Exception
        Private _fieldName As String = String.Empty
        Private _constraintName As String = String.Empty
#End Region

#Region " Constructor "
        Public Sub New(ByVal ex As Exception)
            ' The wrapped exception becomes InnerException and its text becomes the base message,
            ' which Message falls back to when no field name is found.
            MyBase.New(ex.Message, ex)
            Me._originalException = ex
            Try
                ' Parsing runs only when the text contains "UNIQUE KEY". Other errors leave
                ' ConstraintName and FieldName empty.
                If (ex.Message.Contains("UNIQUE KEY")) Then
                    ' Takes the sixth space-separated word as the constraint name. With fewer than
                    ' six words the index throws, the empty Catch below swallows it, and both
                    ' names stay empty.
                    Me._constraintName = ex.Message.Split(" "c)(5)
                    Dim pos As Integer = Me._constraintName.LastIndexOf("_")
                    pos += 1
                    ' Keeps the text after the last underscore, so "UQ_Users_Email" gives "Email".
                    ' With no underscore, LastIndexOf returns -1, pos becomes 0 and the whole
                    ' constraint name is used.
                    Me._fieldName = Me._constraintName.Substring(pos, Me._constraintName.Length - pos)
                End If
            Catch ex1 As Exception

            End Try
        End Sub
#End Region

#Region " Exposed Properties "
        Public ReadOnly Property FieldName() As String
            Get
                Return (Me._fieldName)
            End Get
        End Property

        Public ReadOnly Property ConstraintName() As String
            Get
                Return (Me._constraintName)
            End Get
        End Property

#End Region

#Region " Overriden Properties "
        Public Overrides ReadOnly Property Message() As String
            Get
                ' The field name is empty for a non-unique-key error, for a failed parse, or for a
                ' constraint name ending in an underscore. In each case the original message is
                ' shown.
                If (Me._fieldName = String.Empty) Then
                    Return (MyBase.Message)
                End If
                ' For field "Email" this gives three lines asking for a different value, separated
                ' by ControlChars.NewLine.
                Return (String.Format("The value you specified for field '{0}' has been used before.{1}This field is marked to accept only unique values.{1}Please specify a different value and try saving again.", Me._fieldName, ControlChars.NewLine))
            End Get
        End Property
#End Region
    End Class

#End Region

