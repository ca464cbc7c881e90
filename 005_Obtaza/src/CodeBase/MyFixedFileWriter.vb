Namespace CodeBase
    ''' <summary>
    ''' Writes each record as its fields joined into one line, with an optional single header first.
    ''' The instance owns the StreamWriter until Close is called. Any failed check closes the file
    ''' before throwing, so the instance cannot be used afterwards.
    ''' </summary>
    Public Class MyFixedFileWriter

        Private _writer As System.IO.StreamWriter
        Private _headerWritten As Boolean = False
        Private _totalRecordLength As Integer = -1
        Private _headerRequired As Boolean
        Private _fullPath As String

        Public ReadOnly Property FullFilePath() As String
            Get
                Return _fullPath
            End Get
        End Property

        ''' <summary>
        ''' Must be at least 1, and can only be set through the constructor.
        ''' </summary>
        Public Property RecordLength() As Integer
            Get
                Return _totalRecordLength
            End Get
            Private Set(ByVal value As Integer)
                If value <= 0 Then
                    Throw New Exception("Record length specified is invalid. RecordLenth has to be a minimum of 1 ")
                End If
                _totalRecordLength = value
            End Set
        End Property

        Public Property HeaderRequired() As Boolean
            Get
                Return _headerRequired
            End Get
            Set(ByVal value As Boolean)
                _headerRequired = value
            End Set
        End Property

        ''' <summary>
        ''' The length is checked before the file is opened, so an invalid length never creates the
        ''' file or truncates an existing one.
        ''' </summary>
        Public Sub New(ByVal fullFilePath As String, ByVal recordLength As Integer)
            Me.RecordLength = recordLength
            _writer = New System.IO.StreamWriter(fullFilePath)
            _fullPath = fullFilePath
        End Sub

        ''' <summary>
        ''' Flush and close first, so the lines already written stay on disk when the exception
        ''' propagates.
        ''' </summary>
        Private Sub RaiseException(ByVal message As String)
            _writer.Flush()
            _writer.Close()
            Throw New Exception(message)
        End Sub

        ''' <summary>
        ''' HeaderRequired must be True before this is called, and it can be called only once per
        ''' file.
        ''' </summary>
        Public Sub WriteHeader(ByVal headers() As String)
            If Not _headerRequired Then
                RaiseException("Attempting to write header record when the property value is actually set to false")
            End If
            If _headerWritten Then
                RaiseException("Attempting to write multiple header record. Only one header per file is allowed.")
            End If
            ValidateDataLenth(headers)
            _writer.WriteLine(GenerateLine(headers))
            _headerWritten = True
        End Sub

        ''' <summary>
        ''' Only lines shorter than RecordLength are rejected; longer lines are let through. With
        ''' RecordLength 10, fields "AB" and "CDE" make a 5-character line and fail.
        ''' </summary>
        Private Sub ValidateDataLenth(ByVal data() As String)
            Dim line As String = GenerateLine(data)
            If line.Length < Me.RecordLength Then
                RaiseException(String.Format("Length of data attempted to write is less than the actual record length specified value of {0}.", Me.RecordLength))
            End If
        End Sub

        ''' <summary>
        ''' When HeaderRequired is True, WriteHeader must come first.
        ''' </summary>
        Public Sub WriteRecord(ByVal data() As String)
            If _headerRequired And Not _headerWritten Then
                RaiseException("Header record is not specified. Header record needs to be created before writing record lines")
            End If
            ValidateDataLenth(data)
            _writer.WriteLine(GenerateLine(data))
        End Sub

        Private Function GenerateLine(ByVal data() As String) As String
            Dim sb As New System.Text.StringBuilder
            For i As Integer = 0 To data.Length - 1
                ' Fields are joined with no separator or padding, so each must already be padded
                ' to its width. A Nothing field throws.
                sb.Append(data(i).ToString)
            Next
            Return sb.ToString
        End Function

        Public Sub Close()
            _writer.Flush()
            _writer.Close()
        End Sub

    End Class
End Namespace
