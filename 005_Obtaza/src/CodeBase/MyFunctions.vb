Imports Microsoft.VisualBasic.ApplicationServices

Namespace CodeBase
    Public Class MyFunctions

        ''' <summary>
        ''' Lines are separated by vbNewLine; empty lines still produce blank rows.
        ''' </summary>
        Public Shared Function FormatAddress(ByVal line1 As String, ByVal line2 As String, ByVal line3 As String, ByVal line4 As String) As String
            Return String.Format("{0}{1}{2}{1}{3}{1}{4}", line1, vbNewLine, line2, line3, line4)
        End Function
        Public Shared Function FormatAddress(ByVal line1 As String, ByVal line2 As String, ByVal line3 As String, ByVal line4 As String, _
            ByVal county As String, ByVal postalCode As String, ByVal country As String) As String
            ' {1} is reused as the line break, and the commas are part of the output layout.
            Return String.Format("{0}{1}{2}{1}{3}{1}{4},{1}{5}{1}{6},{1},{7}", line1, vbNewLine, line2, line3, _
                line4, county, postalCode, country)
        End Function

        Public Shared Function FormatCommandLine(ByVal info As AssemblyInfo) As String
            Return String.Format("{3}{0}|{1}|{2}|{3}", info.ProductName, info.CompanyName, info.Version.ToString, """"c)
        End Function
        Public Shared Function FormatCommandLine(ByVal productName As String, ByVal companyName As String, ByVal ass As Reflection.Assembly) As String
            Return String.Format("{3}{0}|{1}|{2}|{3}", productName, companyName, ass.GetName.Version.ToString, """"c)
        End Function
        ''' <summary>
        ''' Product and company come from Application, while only the version is read from ass.
        ''' </summary>
        Public Shared Function FormatCommandLine(ByVal ass As Reflection.Assembly) As String
            Return String.Format("{3}{0}|{1}|{2}|{3}", Windows.Forms.Application.ProductName, _
                Windows.Forms.Application.CompanyName, _
                ass.GetName.Version.ToString, """"c)
        End Function
        ''' <summary>
        ''' inputString is a format string: every {0} becomes a line break, as in "Line A{0}Line B".
        ''' Any other braces must be doubled or Format throws.
        ''' </summary>
        Public Shared Function AppendNewLine(ByVal inputString As String) As String
            Return String.Format(inputString, vbNewLine)
        End Function
    End Class
End Namespace
