' Shared formatting helpers: address lines are joined with line breaks, and a command-line token
' puts product name, company name and version between quotes, separated by pipes. The token can be
' built from AssemblyInfo, from explicit names plus an assembly, or from the Application class
' plus an assembly.
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

Public Class MyFunctions

    Public Shared Function FormatAddress(ByVal line1 As String, ByVal line2 As String, ByVal line3 As String, ByVal line4 As String) As String
        Dim template As String = "{0}{1}{2}{1}{3}{1}{4}"
        Return String.Format(template, line1, ControlChars.NewLine, line2, line3, line4)
    End Function
    Public Shared Function FormatAddress(ByVal line1 As String, ByVal line2 As String, ByVal line3 As String, ByVal line4 As String, ByVal county As String, ByVal postalCode As String, ByVal country As String) As String
        Dim template As String = "{0}{1}{2}{1}{3}{1}{4},{1}{5}{1}{6},{1},{7}"
        Return String.Format(template, line1, ControlChars.NewLine, line2, line3, line4, county, postalCode, country)
    End Function
    Public Shared Function FormatCommandLine(ByVal info As AssemblyInfo) As String
        Dim template As String = "{3}{0}|{1}|{2}|{3}"
        Return String.Format(template, info.ProductName, info.CompanyName, _
          info.Version.ToString, """"c)
    End Function
    Public Shared Function FormatCommandLine(ByVal productName As String, ByVal companyName As String, ByVal ass As Assembly) As String
        Dim template As String = "{3}{0}|{1}|{2}|{3}"
        Return String.Format(template, productName, companyName, _
          ass.GetName().Version.ToString, """"c)
    End Function
    Public Shared Function FormatCommandLine(ByVal ass As Assembly) As String
        Dim template As String = "{3}{0}|{1}|{2}|{3}"
        Return String.Format(template, Application.ProductName, Application.CompanyName, _
          ass.GetName().Version.ToString, """"c)
    End Function
    Public Shared Function AppendNewLine(ByVal inputString As String) As String
        ' The input is the format string, and the line break is its {0} argument. "A{0}B" becomes
        ' A and B on two lines, text without {0} comes back unchanged, and stray braces throw
        ' FormatException.
        Return String.Format(inputString, ControlChars.NewLine)
    End Function

End Class
