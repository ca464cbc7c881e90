Namespace CodeBase

    Public Class MyEnumeration

        ''' <summary>
        ''' Adds the enum values themselves, not their names, so SelectedItem casts back to the enum
        ''' type. Existing items are kept, and obj must be an enum type or GetValues throws.
        ''' </summary>
        Public Shared Sub LoadComboEnumerators(ByVal cbo As ComboBox, ByVal obj As Type)
            Dim enumList As Array = System.Enum.GetValues(obj)

            For i As Integer = 0 To enumList.Length - 1
                cbo.Items.Add(enumList.GetValue(i))
            Next
        End Sub

        ''' <summary>
        ''' Splits a PascalCase name into words at each capital, e.g. "OverdueInvoiceList" gives
        ''' "Overdue Invoice List". An empty name throws inside the Try and is returned as given.
        ''' </summary>
        Public Function ParseEnumValueString(ByVal enumToString As String) As String
            Dim returnString As String = ""
            Try
                Dim upperCount As Integer = 0
                Dim currentWord As String = ""

                currentWord = enumToString.Substring(0, 1).ToUpper

                For i As Integer = 1 To enumToString.Length - 1
                    Dim letter As Char = enumToString(i)
                    If Char.IsUpper(letter) Then
                        If upperCount = 0 Then
                            returnString = enumToString.Substring(0, i)
                        Else
                            returnString = String.Format("{0} {1}", returnString, currentWord)
                        End If
                        currentWord = letter.ToString
                        upperCount += 1
                    Else
                        currentWord = currentWord & letter.ToString
                    End If
                Next

                ' The last word is still held in currentWord when the loop ends, so it has to be
                ' added here.
                returnString = String.Format("{0} {1}", returnString, currentWord)
            Catch ex As Exception
                returnString = enumToString
            End Try
            Return returnString.Trim
        End Function
    End Class
End Namespace
