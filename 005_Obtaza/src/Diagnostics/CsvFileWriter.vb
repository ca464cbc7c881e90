Imports System.IO

Namespace Diagnostics
Public Class CsvFileWriter

    Dim _writer As StreamWriter
    Dim _tempFileName As String
    Dim _appendCommaAtEOL As Boolean = False

    ''' <summary>
    ''' All writes go to a new temp file; the named target file only appears when Close moves the
    ''' temp file into place.
    ''' </summary>
    Public Sub New()

        _tempFileName = My.Computer.FileSystem.GetTempFileName()
        _writer = File.CreateText(_tempFileName)

    End Sub

    Public Property AppendCommaAtEndOfLine() As Boolean

        Get
            Return _appendCommaAtEOL
        End Get
        Set(ByVal value As Boolean)
            _appendCommaAtEOL = value
        End Set

    End Property

    Public Sub WriteValue(ByVal fieldValue As String, ByVal terminateLine As Boolean)

        ' Quotes a field that contains a comma, quote, CR or LF and doubles any inner quotes, so
        ' a"b is written as "a""b". A Nothing value is not quoted and writes no characters, which
        ' leaves an empty field.
        If fieldValue IsNot Nothing AndAlso fieldValue.IndexOfAny(New Char() {","c, """"c, ChrW(13), ChrW(10)}) >= 0 Then
            fieldValue = """" & fieldValue.Replace("""", """""") & """"
        End If
        _writer.Write(fieldValue)
        ' Each field is followed by a comma unless it ends the row; with AppendCommaAtEndOfLine
        ' set, the row also gets a trailing comma before the CRLF.
        If terminateLine Then


            If _appendCommaAtEOL Then
                _writer.Write(",")
            End If
            _writer.Write(Chr(13) + Chr(10))

        Else
            _writer.Write(",")
        End If

    End Sub

    Public Sub WriteValue(ByVal fieldValue As String)

        WriteValue(fieldValue, False)

    End Sub

    Public Sub Close(ByVal fileName As String)

        _writer.Flush()
        _writer.Close()
        ' Any existing file with the target name is deleted first, because File.Move throws when
        ' the destination already exists.
        If IO.File.Exists(fileName) Then IO.File.Delete(fileName)
        IO.File.Move(_tempFileName, fileName)

    End Sub

End Class
End Namespace
