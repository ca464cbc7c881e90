''' <summary>
''' Display helpers for enums: one fills a ComboBox with each value of an enum type, and the other
''' turns a PascalCase name into space-separated words.
''' </summary>
Public Class MyEnumeration

    Public Shared Sub LoadComboEnumerators(ByVal cbo As ComboBox, ByVal obj As Type)
        Dim values As Array = [Enum].GetValues(obj)
        For i As Integer = 0 To values.Length - 1
            cbo.Items.Add(values.GetValue(i))
        Next
    End Sub

    Public Function ParseEnumValueString(ByVal enumToString As String) As String
        Dim result As String = ""
        Try
            Dim position As Integer = 0
            Dim word As String = ""
            word = enumToString.Substring(0, 1).ToUpper
            ' Each capital starts a new word, and the first capital copies the text before it
            ' unchanged. "OrderStatusPending" gives "Order Status Pending", and runs of capitals
            ' split apart, so "IDNumber" gives "I D Number". An empty string throws in the
            ' Substring above and is returned as given.
            For i As Integer = 1 To enumToString.Length - 1
                Dim c As Char = enumToString(i)
                If Char.IsUpper(c) Then
                    If position = 0 Then
                        result = enumToString.Substring(0, i)
                    Else
                        result = String.Format("{0} {1}", result, word)
                    End If
                    word = c.ToString
                    position += 1
                Else
                    word = word + c.ToString
                End If
            Next
            result = String.Format("{0} {1}", result, word)
        Catch ex As Exception
            result = enumToString
        End Try
        Return result.Trim
    End Function
End Class
