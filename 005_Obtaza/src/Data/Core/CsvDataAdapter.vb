Imports System.Data.OleDb

Namespace Data.Core
    ''' <summary>
    ''' Represents an object that can be populated with CSV data
    ''' </summary>
    Public Class CsvDataAdapter
        Private _fileName As String
        Private _tbl As New DataTable
        Private _hasHeader As Boolean = True

#Region "Constructors"
        ''' <summary>
        ''' Creates a new CSV data adapter to use when filling a table from a CSV file
        ''' </summary>
        ''' <param name="fileName">The name of the file to load</param>
        ''' <remarks>Assumes the target file has a header line. (See <link>CsvDataAdapter.New(String, Boolean)</link> constructor)</remarks>
        Public Sub New(ByVal fileName As String)
            MyBase.New()
            _fileName = fileName
        End Sub

        ''' <summary>
        ''' Creates a new CSV data adapter to use when filling a table from a CSV file
        ''' </summary>
        ''' <param name="fileName">The name of the file to load</param>
        ''' <param name="includesHeader">Whether the target file includes a header line</param>
        Public Sub New(ByVal fileName As String, ByVal includesHeader As Boolean)
            MyBase.New()
            _fileName = fileName
            _hasHeader = includesHeader
        End Sub

#End Region

        ''' <summary>
        ''' Fill the specified table instance with the contents of the current file
        ''' </summary>
        ''' <param name="tableInstance">The DataTable instance to populate from the data adapter's file</param>
        Public Sub Fill(ByVal tableInstance As DataTable)
            If Not IO.File.Exists(_fileName) Then
                Throw New IO.FileNotFoundException(String.Format("File specified to load datatable '{0}' does not exists", _fileName))
            End If
            Dim tempCopy As String = String.Empty
            Try
                Dim folderPath As String = IO.Path.GetDirectoryName(_fileName)
                Dim fileNameOnly As String = IO.Path.GetFileName(_fileName)
                Dim commandText As String = String.Empty
                If fileNameOnly.Trim.Contains(" ") Then
                    tempCopy = String.Format("{0}\{1}", folderPath, IO.Path.ChangeExtension(IO.Path.GetRandomFileName(), IO.Path.GetExtension(fileNameOnly)))
                    IO.File.Copy(_fileName, tempCopy)
                    commandText = String.Format("SELECT * FROM {0}", IO.Path.GetFileName(tempCopy))
                Else
                    commandText = String.Format("SELECT * FROM {0}", fileNameOnly)
                End If
                Dim connectionString As String = String.Empty
                If _hasHeader Then
                    connectionString = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Extended Properties={1}Text;HDR=YES;FTM=Delimited{1}", folderPath, CodeBase.MyString.DoubleQuotes)
                Else
                    connectionString = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Extended Properties={1}Text;HDR=NO;FTM=Delimited{1}", folderPath, CodeBase.MyString.DoubleQuotes)
                End If
                Using cn As New OleDbConnection(connectionString)
                    cn.Open()
                    Using da As New OleDbDataAdapter
                        da.SelectCommand = New OleDbCommand(commandText, cn)
                        da.Fill(tableInstance)
                    End Using
                End Using
            Catch ex As Exception
                Throw ex
            Finally
                Try
                    If tempCopy <> String.Empty Then IO.File.Delete(tempCopy)
                Catch ex2 As Exception
                    Throw New Exception(String.Format("Deleting temporary file '{0}' caused the following exception {1}{2}{3}", tempCopy, ex2.Message, Environment.NewLine, ex2.StackTrace))
                End Try
            End Try
        End Sub
    End Class
End Namespace
