Imports System.IO
 
''' <summary>
''' Loads a delimited text file into a DataTable through the Jet OLE DB text driver, which treats
''' the file's folder as the data source and the file name as the table.
''' </summary>
Public Class CsvDataAdapter
    Private _fileName As String
    Private _tbl As New DataTable
    Private _hasHeader As Boolean = True

    Sub New(ByVal fileName As String)
        _fileName = fileName
    End Sub

    Sub New(ByVal fileName As String, ByVal includesHeader As Boolean)
        _fileName = fileName
        _hasHeader = includesHeader
    End Sub

    Public Sub Fill(ByVal tableInstance As DataTable)
        ' Fails early with FileNotFoundException when the path does not exist.
        If Not File.Exists(_fileName) Then
            Throw New FileNotFoundException(String.Format("File specified to load datatable '{0}' does not exists", _fileName))
        End If

        Dim tmpFile As String = String.Empty
        Try
            Dim dirPath As String = Path.GetDirectoryName(_fileName)
            Dim fleName As String = Path.GetFileName(_fileName)
            Dim sqlStr As String = String.Empty

            ' The file name is used unquoted as the table name, so a name containing spaces is
            ' first copied to a random, space-free name with the same extension in the same
            ' folder; that copy is deleted in Finally.
            If fleName.Trim().Contains(" ") Then
                tmpFile = String.Format("{0}\{1}", dirPath, Path.ChangeExtension(Path.GetRandomFileName(), Path.GetExtension(fleName)))
                File.Copy(_fileName, tmpFile)
                sqlStr = String.Format("SELECT * FROM {0}", Path.GetFileName(tmpFile))
            Else
                sqlStr = String.Format("SELECT * FROM {0}", fleName)
            End If

            'Compose connection string
            Dim connStr As String
            ' HDR=YES makes the driver take column names from the first line; HDR=NO makes it read
            ' that line as data.
            If _hasHeader Then
                connStr = String.Format( _
                   "Provider=Microsoft.Jet.OLEDB.4.0;Data " _
                   & "Source={0};Extended Properties={1}Text;HDR=YES;" _
                   & "FTM=Delimited{1}", dirPath, Obtaza.CodeBase.MyString.DoubleQuotes)
            Else
                connStr = String.Format( _
               "Provider=Microsoft.Jet.OLEDB.4.0;Data " _
               & "Source={0};Extended Properties={1}Text;HDR=NO;" _
               & "FTM=Delimited{1}", dirPath, Obtaza.CodeBase.MyString.DoubleQuotes)
            End If

            'Create a connection to the text file folder
            Using connection As New OleDb.OleDbConnection(connStr)
                connection.Open()

                'Create a DataAdapter to read the text file
                Using adapter As New OleDb.OleDbDataAdapter()
                    adapter.SelectCommand = _
                      New OleDb.OleDbCommand(sqlStr, connection)
                    adapter.Fill(tableInstance)
                    ' Leaving through Exit Sub still disposes the adapter and connection and runs
                    ' the Finally block.
                    Exit Sub
                End Using
            End Using

        Catch ex As Exception
            Throw ex
        Finally
            'Cleanup temporary file if required
            Try
                If tmpFile <> String.Empty Then
                    File.Delete(tmpFile)
                End If
            Catch ex As Exception
                ' A failed deletion replaces any exception already in flight with this one, which
                ' carries the delete error's message and stack trace.
                Throw New Exception(String.Format("Deleting temporary file '{0}' caused the following exception {1}{2}{3}", tmpFile, ex.Message, Environment.NewLine, ex.StackTrace))
            End Try

        End Try

    End Sub

End Class

''' <summary>
''' Reads a text file line by line and splits it on every comma, with no quote handling, into a
''' DataTable whose columns are all strings.
''' </summary>
Public Class CsvFileReader
    Private _fileName As String
    Private _tbl As New DataTable
    Private _hasHeader As Boolean = True

    Sub New(ByVal fileName As String, ByVal includesHeader As Boolean)
        _fileName = fileName
        _hasHeader = includesHeader
    End Sub

    Public Function Fill() As DataTable
        If Not File.Exists(_fileName) Then
            Throw New FileNotFoundException(String.Format("File specified to load datatable '{0}' does not exists", _fileName))
        End If

        Dim tmpFile As String = String.Empty
        Dim dt As New DataTable
        Try
            Dim isNameColumnSet As Boolean = True
            Using streamReader As StreamReader = File.OpenText(_fileName)
            Dim lineNum As Integer = 0
            Do While Not streamReader.EndOfStream
                Dim line As String = streamReader.ReadLine()
                Dim fields() As String = line.Split(",".ToCharArray)

                'If there is a header then name columns from it
                If _hasHeader And isNameColumnSet Then
                    For Each fieldName As String In fields
                        dt.Columns.Add(fieldName, GetType(String))
                    Next
                    isNameColumnSet = False
                    lineNum += 1
                    Continue Do
                End If

                'If there is no header then name columns
                If Not _hasHeader And isNameColumnSet Then
                    Dim i As Integer
                    For i = 0 To fields.Length - 1
                        dt.Columns.Add(String.Format("F{0}", i), GetType(String))
                    Next
                    isNameColumnSet = False
                End If

                Try
                    ' A line with more fields than columns throws here; a line with fewer fields
                    ' leaves the remaining columns empty.
                    dt.Rows.Add(fields)
                    lineNum += 1
                Catch ex As Exception
                    Throw New Exception(String.Format("Error encountered while parsing the file. Some fields contain extra comma on Line '{0}'. Please remove extra commas and try again import again.", lineNum + 1))
                End Try

            Loop
            End Using

            Return dt

        Catch ex As Exception
            Throw ex
        Finally
            'Cleanup temporary file if required
            If tmpFile <> String.Empty Then
                File.Delete(tmpFile)
            End If
        End Try

    End Function

End Class
