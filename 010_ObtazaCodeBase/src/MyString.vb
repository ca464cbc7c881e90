''' <summary>
''' Shared string constants plus clipping helpers that take the last or first n characters without
''' throwing.
''' </summary>
Public Class MyString
    Public Shared OneEmptySpace As String = " "
    Public Shared DoubleQuotes As String = """"
    Public Shared Function ReverseSubstring(ByVal value As String, ByVal characters As Integer) As String
        Try
            ' A count past the length, or a negative one, makes Substring throw and returns an
            ' empty string; ("abcdef", 2) gives "ef".
            Return value.Substring(value.Length - characters, characters)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
    Public Shared Function Substring(ByVal value As String, ByVal length As Integer) As String
        Try
            If value.Length < length Then
                Return value
            Else
                Return value.Substring(0, length)
            End If

        Catch ex As Exception
            Return value
        End Try
    End Function
End Class
