Imports System.Data.OleDb.OleDbConnection

Namespace Data.Core
    ''' <summary>
    ''' Reads a comma-separated text file into a new DataTable of String columns, splitting each
    ''' line on every comma whether or not it is quoted.
    ''' </summary>
    Public Class CsvFileReader
        Private _fileName As String
        Private _tbl As New DataTable
        Private _hasHeader As Boolean = True

        ''' <summary>
        ''' When includesHeader is False, Fill names the columns F0, F1 and so on from the first
        ''' line's field count and keeps that line as data.
        ''' </summary>
        Public Sub New(ByVal fileName As String, ByVal includesHeader As Boolean)
            MyBase.New()
            _fileName = fileName
            _hasHeader = includesHeader
        End Sub

        ''' <summary>
        ''' Each call reopens the file and builds a new table, so repeated calls share no rows.
        ''' </summary>
        Public Function Fill() As DataTable
            If Not IO.File.Exists(_fileName) Then
                Throw New IO.FileNotFoundException(String.Format("File specified to load datatable '{0}' does not exists", _fileName))
            End If
            Dim tempCopy As String = String.Empty
            Dim csvFileTable As New DataTable

            Try
                Dim columnsPending As Boolean = True
                Using csvFile As IO.StreamReader = IO.File.OpenText(_fileName)
                Dim linesRead As Integer = 0
                While Not csvFile.EndOfStream
                    Dim currentLine As String = csvFile.ReadLine
                    Dim currentValues As String() = currentLine.Split(",".ToCharArray())
                    ' For example, with no header a first line "a,b,c" creates columns F0 to F2
                    ' and also becomes the first row.
                    If Not _hasHeader And columnsPending Then
                        For columnIndex As Integer = 0 To currentValues.Length - 1
                            csvFileTable.Columns.Add(String.Format("F{0}", columnIndex), GetType(String))
                        Next
                        columnsPending = False
                    End If
                    Try
                        ' A line with more fields than columns makes Rows.Add throw; a line with
                        ' fewer fields leaves the remaining columns as DBNull.
                        csvFileTable.Rows.Add(currentValues)
                        linesRead += 1
                    Catch ex As Exception
                        ' linesRead counts only the lines already added, so linesRead + 1 is the
                        ' 1-based number of the line that failed.
                        Throw New Exception(String.Format("Error encountered while parsing the file. Some fields contain extra comma on Line '{0}'. Please remove extra commas and try again import again.", (linesRead + 1)))
                    End Try
                End While
                End Using
                Return csvFileTable
            Catch ex As Exception
                Throw ex
            Finally
                If tempCopy <> String.Empty Then IO.File.Delete(tempCopy)
            End Try
        End Function

    End Class
End Namespace
