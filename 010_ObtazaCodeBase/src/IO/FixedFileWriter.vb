' Writes fixed-width text records to a file opened when the object is constructed; each record is
' built by concatenating the given fields. When HeaderRequired is set, a single header must come
' before any record, and every line is checked against a minimum RecordLength. Any rule violation
' flushes and closes the underlying writer before throwing, so the instance cannot be written to
' afterwards. Close ends a normal run.
Imports System.IO
Imports System.Text

Namespace IO
Public Class FixedFileWriter
    Dim _writer As StreamWriter
    Dim _headerWritten As Boolean = False
    Dim _totalRecordLength As Integer = -1
    Dim _headerRequired As Boolean
    Dim _fullPath As String
    ReadOnly Property FullFilePath() As String
        Get
            Return _fullPath
        End Get
    End Property
    Public Property RecordLength() As Integer
        Get
            Return _totalRecordLength
        End Get
        Private Set(ByVal value As Integer)
            If value <= 0 Then
                Throw New Exception("Record length specified is invalid. RecordLenth has to be a minimum of 1 ")
            Else
                _totalRecordLength = value
            End If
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
    Public Sub New(ByVal fullFilePath As String, ByVal recordLength As Integer)
        ' This is validated before the file is opened, so a length of zero or less throws without
        ' creating or truncating the file.
        Me.RecordLength = recordLength
        _writer = New StreamWriter(fullFilePath)
        _fullPath = fullFilePath

    End Sub
    Private Sub RaiseException(ByVal message As String)
        _writer.Flush()
        _writer.Close()
        Throw New Exception(message)
    End Sub
    Public Sub WriteHeader(ByVal headers() As String)
        If Me._headerRequired = False Then
            Me.RaiseException("Attempting to write header record when the property value is actually set to false")
        ElseIf Me._headerWritten Then
            Me.RaiseException("Attempting to write multiple header record. Only one header per file is allowed.")
        Else
            Me.ValidateDataLenth(headers)
            Me._writer.WriteLine(Me.GenerateLine(headers))
            Me._headerWritten = True
        End If


    End Sub
    Private Sub ValidateDataLenth(ByVal data() As String)
        Dim line As String = Me.GenerateLine(data)
        ' Only lines that are too short are rejected; longer ones pass. With RecordLength 10,
        ' fields "ABC" and "1234567" give 10 characters and pass, while "AB" and "12" give 4 and
        ' raise.
        If line.Length < Me.RecordLength Then
            Me.RaiseException(String.Format("Length of data attempted to write is less than the actual record length specified value of {0}.", Me.RecordLength))
        End If
    End Sub
    Public Sub WriteRecord(ByVal data() As String)
        ' HeaderRequired can be changed after construction; this check uses its value at each
        ' write.
        If _headerRequired And (Not _headerWritten) Then
            Me.RaiseException("Header record is not specified. Header record needs to be created before writing record lines")
        End If
        Me.ValidateDataLenth(data)
        Me._writer.WriteLine(Me.GenerateLine(data))
    End Sub
    Private Function GenerateLine(ByVal data() As String) As String
        Dim sb As New System.Text.StringBuilder
        For i As Integer = 0 To data.Length - 1
            sb.Append(data(i).ToString)
        Next
        Return sb.ToString
    End Function
    Public Sub Close()
        Me._writer.Flush()
        Me._writer.Close()
    End Sub
End Class
End Namespace
