Imports System.Data.OleDb

    Public Class DataTableX
        Inherits DataTable

        Private _csvExportSettings As CsvExportInfo

        Public Sub New()
            MyBase.New()
        End Sub

        <Obsolete("This method is now obsolete.Please use CsvDataAdapter.Fill for importing Csv file", False)> _
        Public Shadows Sub LoadData(ByVal csvFileName As String)
            ' The Jet text provider treats the folder as the database and the file as a table, so
            ' the directory goes in Data Source and the bare file name in the SELECT.
            Dim cnString As String = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Extended Properties=Text;", _
                IO.Path.GetDirectoryName(csvFileName))
            Dim sqlText As String = String.Format("SELECT * FROM {0}", IO.Path.GetFileName(csvFileName))
            Using cn As New OleDbConnection(cnString)
                cn.Open()
                Dim da As New OleDbDataAdapter
                da.SelectCommand = New OleDbCommand(sqlText, cn)
                da.Fill(Me, "Data")
            End Using

        End Sub

        ''' <summary>
        ''' CsvExportInfo has a Friend constructor, so callers outside this assembly change settings
        ''' through the instance this getter creates on first read.
        ''' </summary>
        Public Property ExportSettings() As CsvExportInfo
            Get
                If _csvExportSettings Is Nothing Then _csvExportSettings = New CsvExportInfo
                Return _csvExportSettings
            End Get
            Set(ByVal value As CsvExportInfo)
                If _csvExportSettings Is Nothing Then _csvExportSettings = New CsvExportInfo
                ' Assigning Nothing stores Nothing, but the next Get replaces it with a fresh
                ' instance whose two flags are False.
                _csvExportSettings = value
            End Set
        End Property

        ''' <summary>
        ''' Writes an optional header line and then one line per row, with commas between fields.
        ''' TerminateLineWithComma adds a comma after the last field of every line: with columns A
        ''' and B, both flags on and one row (1, 2), the lines are "A,B," and "1,2,".
        ''' </summary>
        Public Sub ExportToCsv(ByVal fileName As String)
            Dim tbl As DataTable = Me
            Dim myWriter As IO.StreamWriter
            ' The writer is opened in its own Try so that a bad path is rethrown with the original
            ' message, and the Finally below is reached only once a writer exists.
            Try
                myWriter = New IO.StreamWriter(fileName)
            Catch ex As Exception
                Throw New Exception(String.Format("Following error occured while trying to export to csv. {0}", ex.Message))
            End Try
            Try
                ' counter is the number of columns already written, so counter + 1 equal to the
                ' column count marks the last column; that column gets the line ending instead of
                ' a plain comma.
                Dim counter As Integer = 0
                If ExportSettings.WriteHeader Then
                    For Each myCol As DataColumn In tbl.Columns
                        If counter + 1 = tbl.Columns.Count Then
                            myWriter.Write(myCol.ColumnName)
                            If ExportSettings.TerminateLineWithComma Then myWriter.Write(",")
                        Else
                            myWriter.Write(myCol.ColumnName)
                            myWriter.Write(",")
                            counter += 1
                        End If
                    Next
                    myWriter.WriteLine()
                End If
                For Each myRow As DataRow In tbl.Rows
                    ' Reset for each row so that the last-column test holds on every line.
                    counter = 0
                    For Each myCol As DataColumn In tbl.Columns
                        If counter + 1 = tbl.Columns.Count Then
                            If ExportSettings.TerminateLineWithComma Then
                                ' Cell values go through CsvField, while the column names in the
                                ' header are written as they are.
                                myWriter.Write(CsvField(myRow(myCol.ColumnName)))
                                myWriter.WriteLine(",")
                            Else
                                myWriter.WriteLine(CsvField(myRow(myCol.ColumnName)))
                            End If
                        Else
                            myWriter.Write(CsvField(myRow(myCol.ColumnName)))
                            myWriter.Write(",")
                            counter += 1
                        End If
                    Next
                Next
            Catch ex As Exception
                Throw ex
            Finally
                ' Flush and Close run even when a write fails, so any partial output reaches the
                ' file and the file is released.
                myWriter.Flush()
                myWriter.Close()
            End Try
        End Sub

        ' A value holding a comma, quote or line break is quoted, with its quotes doubled.
        Private Shared Function CsvField(ByVal value As Object) As String
            ' Convert.ToString turns Nothing and DBNull into an empty string, so null cells export
            ' as empty fields.
            Dim text As String = Convert.ToString(value)
            If text.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return text
            ' For example, the value say "hi", becomes "say ""hi"","; the whole value is wrapped
            ' in quotes and each inner quote is doubled.
            Return """" & text.Replace("""", """""") & """"
        End Function

        ''' <summary>
        ''' Writes the same header and rows as ExportToCsv but with no separator or padding, so each
        ''' value's text follows the previous one directly. Only WriteHeader is read from
        ''' ExportSettings: with columns A and B and a row (12, 3), the lines are "AB" and "123".
        ''' </summary>
        Public Sub ExportToFixedFormat(ByVal fileName As String)
            Dim tbl As DataTable = Me
            Dim myWriter As IO.StreamWriter
            Try
                myWriter = New IO.StreamWriter(fileName)
            Catch ex As Exception
                Throw New Exception(String.Format("Following error occured while trying to export to csv. {0}", ex.Message))
            End Try
            Try
                Dim counter As Integer = 0
                If ExportSettings.WriteHeader Then
                    For Each myCol As DataColumn In tbl.Columns
                        If counter + 1 = tbl.Columns.Count Then
                            myWriter.WriteLine(myCol.ColumnName)
                        Else
                            myWriter.Write(myCol.ColumnName)
                            counter += 1
                        End If
                    Next
                End If
                For Each myRow As DataRow In tbl.Rows
                    counter = 0
                    For Each myCol As DataColumn In tbl.Columns
                        If counter + 1 = tbl.Columns.Count Then
                            myWriter.WriteLine(myRow(myCol.ColumnName))
                        Else
                            myWriter.Write(myRow(myCol.ColumnName))
                            counter += 1
                        End If
                    Next
                Next
            Catch ex As Exception
                Throw ex
            Finally
                myWriter.Flush()
                myWriter.Close()
            End Try
        End Sub

        ''' <summary>
        ''' Appends the file's rows to this table. Under the adapter's default schema handling, Fill
        ''' also adds any missing columns, so loading the same file twice repeats its rows.
        ''' </summary>
        Public Sub ImportFromCsv(ByVal csvFileFullPath As String)
            If Not IO.File.Exists(csvFileFullPath) Then
                Throw New IO.FileNotFoundException(String.Format("File specified to load datatable '{0}' does not exists", csvFileFullPath))
            End If
            Dim tempCopy As String = String.Empty
            Try
                Dim folderPath As String = IO.Path.GetDirectoryName(csvFileFullPath)
                Dim fileNameOnly As String = IO.Path.GetFileName(csvFileFullPath)
                Dim commandText As String = String.Empty
                ' The file name goes unquoted into the SELECT, so a name with an inner space is
                ' read through a copy in the same folder. The copy has a random, space-free name
                ' and keeps the original extension. Trim means that only inner spaces cause the
                ' copy.
                If fileNameOnly.Trim.Contains(" ") Then
                    tempCopy = String.Format("{0}\{1}", folderPath, IO.Path.ChangeExtension(IO.Path.GetRandomFileName(), IO.Path.GetExtension(fileNameOnly)))
                    IO.File.Copy(csvFileFullPath, tempCopy)
                    commandText = String.Format("SELECT * FROM {0}", IO.Path.GetFileName(tempCopy))
                Else
                    commandText = String.Format("SELECT * FROM {0}", fileNameOnly)
                End If

                Dim connectionString As String = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Extended Properties=Text;", folderPath)
                Using cn As New OleDbConnection(connectionString)
                    cn.Open()
                    Dim da As New OleDbDataAdapter
                    da.SelectCommand = New OleDbCommand(commandText, cn)
                    da.Fill(Me)
                End Using
            Catch ex As Exception
                Throw ex
            Finally
                ' The copy is removed whether or not the fill succeeds; tempCopy stays empty when
                ' no copy was made.
                If tempCopy <> String.Empty Then IO.File.Delete(tempCopy)
            End Try
        End Sub

        ''' <summary>
        ''' Both flags start False, which means no header and no trailing comma.
        ''' </summary>
        Public Class CsvExportInfo
            Private _writeHeader As Boolean
            Private _terminateLineWithComma As Boolean

            ''' <summary>
            ''' Because the constructor is Friend, only code in this assembly can create an
            ''' instance; ExportSettings does so on demand.
            ''' </summary>
            Friend Sub New()

            End Sub

            Public Property WriteHeader() As Boolean
                Get
                    Return _writeHeader
                End Get
                Set(ByVal value As Boolean)
                    _writeHeader = value
                End Set
            End Property

            Public Property TerminateLineWithComma() As Boolean
                Get
                    Return _terminateLineWithComma
                End Get
                Set(ByVal value As Boolean)
                    _terminateLineWithComma = value
                End Set
            End Property

        End Class

        Public Class FixedFormatExportInfo
            Private _writeHeader As Boolean
            Private _recordLength As Integer = -1

            ''' <summary>
            ''' Because the constructor is Friend, only code in this assembly can create an
            ''' instance.
            ''' </summary>
            Friend Sub New()

            End Sub

            Public Property WriteHeader() As Boolean
                Get
                    Return _writeHeader
                End Get
                Set(ByVal value As Boolean)
                    _writeHeader = value
                End Set
            End Property

            Public Property RecordLength() As Boolean
                Get
                    Return (_recordLength <> 0)
                End Get
                Set(ByVal value As Boolean)
                    _recordLength = CType(value, Integer)
                End Set
            End Property

        End Class


    End Class
