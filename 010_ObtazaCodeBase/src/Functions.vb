' Shared formatting helpers: one joins address parts with line breaks, and the other puts product,
' company and version from assembly info between double quotes, separated by pipes.
Imports Microsoft.VisualBasic.ApplicationServices

<Obsolete("This class is now obsolete, please use MyDateTime instead", False)> Public Class Functions

    Public Shared Function FormatAddress(ByVal line1 As String, ByVal line2 As String, ByVal line3 As String, ByVal line4 As String) As String
        Dim template As String = "{0}{1}{2}{1}{3}{1}{4}"
        Return String.Format(template, line1, ControlChars.NewLine, line2, line3, line4)
    End Function
    Public Shared Function FormatAddress(ByVal line1 As String, ByVal line2 As String, ByVal line3 As String, ByVal line4 As String, ByVal county As String, ByVal postalCode As String, ByVal country As String) As String
        ' Index 1 is the line break, so (a, b, c, d, K, P, U) yields the lines a, b, c, "d,", K,
        ' "P," and ",U".
        Dim template As String = "{0}{1}{2}{1}{3}{1}{4},{1}{5}{1}{6},{1},{7}"
        Return String.Format(template, line1, ControlChars.NewLine, line2, line3, line4, county, postalCode, country)
    End Function
    Public Shared Function FormatCommandLine(ByVal info As AssemblyInfo) As String
        Dim template As String = "{3}{0}|{1}|{2}|{3}"
        Return String.Format(template, info.ProductName, info.CompanyName, _
          info.Version.ToString, """"c)
    End Function


End Class
