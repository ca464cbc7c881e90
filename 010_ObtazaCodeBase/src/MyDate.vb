' Wraps one DateTime, the current moment by default, to give the Sunday and Saturday of its week
' and True/False comparisons. Shared helpers compare against today, turn two-digit-year strings
' into dates and format the current time. The comparison methods return True only in their
' matching case and otherwise fall through to the Boolean default of False. The nested Now class
' rereads the clock on every property access, and Format lists the pattern strings these helpers
' use.
Imports System.Globalization

<Obsolete("This class is now obsolete, please use MyDateTime instead", False)> Public Class MyDate
    Private _dateValue As DateTime
    Public Sub New()
        _dateValue = DateTime.Now
    End Sub
    Public Sub New(ByVal dateValue As DateTime)
        _dateValue = dateValue
    End Sub
    Public ReadOnly Property StartOfWeek() As DateTime
        Get
            Dim daysToAdd As Integer = 0
            ' Weeks run Sunday to Saturday, so a Wednesday moves back 3 days to Sunday. The time
            ' of day is kept, not reset to midnight.
            Select Case _dateValue.DayOfWeek
                Case DayOfWeek.Sunday : daysToAdd = 0
                Case DayOfWeek.Monday : daysToAdd = -1
                Case DayOfWeek.Tuesday : daysToAdd = -2
                Case DayOfWeek.Wednesday : daysToAdd = -3
                Case DayOfWeek.Thursday : daysToAdd = -4
                Case DayOfWeek.Friday : daysToAdd = -5
                Case DayOfWeek.Saturday : daysToAdd = -6
            End Select

            Return _dateValue.AddDays(daysToAdd)
        End Get
    End Property
    Public ReadOnly Property EndOfWeek() As DateTime
        Get
            Dim daysToAdd As Integer = 0
            ' This mirrors StartOfWeek: a Wednesday moves forward 3 days to Saturday, with the
            ' time of day unchanged.
            Select Case _dateValue.DayOfWeek
                Case DayOfWeek.Sunday : daysToAdd = 6
                Case DayOfWeek.Monday : daysToAdd = 5
                Case DayOfWeek.Tuesday : daysToAdd = 4
                Case DayOfWeek.Wednesday : daysToAdd = 3
                Case DayOfWeek.Thursday : daysToAdd = 2
                Case DayOfWeek.Friday : daysToAdd = 1
                Case DayOfWeek.Saturday : daysToAdd = 0
            End Select

            Return _dateValue.AddDays(daysToAdd)
        End Get
    End Property
    Public Function IsGreaterThan(ByVal checkDate As Date) As Boolean
        ' Date.Compare includes the time of day, so two instants on the same day can still compare
        ' as greater or less.
        If Date.Compare(_dateValue, checkDate) > 0 Then
            Return True
        End If
    End Function
    Public Shared Function IsGreaterThanToday(ByVal dateValue As Date) As Boolean
        If Date.Compare(dateValue, Date.Today) > 0 Then
            Return True
        End If
    End Function
    Public Shared Function IsEqualToToday(ByVal dateValue As Date) As Boolean
        ' Date.Today is midnight, so only a value with no time portion can be equal. Today at
        ' 09:00 returns False here and True from IsGreaterThanToday.
        If Date.Compare(dateValue, Date.Today) = 0 Then
            Return True
        End If
    End Function
    Public Shared Function IsLessThanToday(ByVal dateValue As Date) As Boolean
        If Date.Compare(dateValue, Date.Today) < 0 Then
            Return True
        End If
    End Function
    Public Function IsEqualTo(ByVal checkDate As Date) As Boolean
        If Date.Compare(_dateValue, checkDate) = 0 Then
            Return True
        End If
    End Function
    Public Function IsLessThan(ByVal checkDate As Date) As Boolean
        If Date.Compare(_dateValue, checkDate) < 0 Then
            Return True
        End If
    End Function
    Public ReadOnly Property ToDateTime() As Date
        Get
            Return _dateValue
        End Get
    End Property
    Public Shared Function Parse(ByVal dateString As String, ByVal format As String) As Date
        Dim toReturn As Date
        ' Only the yyMMdd format is handled. Any other format returns Date.MinValue instead of
        ' throwing.
        If format = MyDateTime.Formats.yyMMdd Then
            toReturn = New Date(ToYear(dateString.Substring(0, 2)), CInt(dateString.Substring(2, 2)), CInt(dateString.Substring(4, 2)))
        End If

        Return toReturn
    End Function
    Public Shared Function ToYear(ByVal yearPart As String) As Integer
        ' Prefixes the first two digits of the current year, so while the year starts with 20,
        ' "07" becomes 2007. CInt throws on non-numeric parts.
        Return CInt(String.Format("{0}{1}", DateTime.Now.Year.ToString.Substring(0, 2), yearPart))
    End Function
    Public Shared ReadOnly Property MinValue() As Date
        Get
            Return New Date(1901, 1, 1)
        End Get
    End Property
    <Obsolete("This method is now obsolete use MyDateTime.Parse instead", False)> _
    Public Shared Function Convert(ByVal dateString As String, ByVal inputFormat As String) As Date
        ' Both branches rebuild the text as dd/MM/20yy and parse it with the invariant culture, so
        ' years always fall in the 2000s; yyMMdd "YYMMDD" becomes "DD/MM/20YY". Strings shorter
        ' than six characters make Substring throw, and impossible days or months make ParseExact
        ' throw.
        If inputFormat = "ddMMyy" Then
            Dim inputDateString As String = String.Format("{0}/{1}/20{2}", dateString.Substring(0, 2), _
            dateString.Substring(2, 2), _
            dateString.Substring(4, 2))
            Return Date.ParseExact(inputDateString, "dd/MM/yyyy", CultureInfo.InvariantCulture)
        ElseIf inputFormat = "yyMMdd" Then
            Dim inputDateString As String = String.Format("{0}/{1}/20{2}", dateString.Substring(4, 2), _
            dateString.Substring(2, 2), _
            dateString.Substring(0, 2))
            Return Date.ParseExact(inputDateString, "dd/MM/yyyy", CultureInfo.InvariantCulture)
        Else
            Throw New ApplicationException("Input format is currently not supported")
        End If

    End Function
    Public Class Now
        Public Shared ReadOnly Property ddMMyy() As String
            Get
                Return DateTime.Now.ToString("ddMMyy")
            End Get
        End Property
        Public Shared ReadOnly Property ddMMyyyy() As String
            Get
                Return DateTime.Now.ToString("ddMMyyyy")
            End Get
        End Property
        Public Shared ReadOnly Property ddMMyyyyhhmm24() As String
            Get
                Return DateTime.Now.ToString("ddMMyyyy HH:mm")
            End Get
        End Property
        Public Shared ReadOnly Property WeekNumber() As Integer
            Get
                Dim culture As CultureInfo = CultureInfo.CurrentCulture
                ' Uses the FirstDay rule with Monday as the first weekday, so week 1 is the
                ' Monday-based week that holds January 1. This numbering can differ from ISO week
                ' numbers.
                Return culture.Calendar.GetWeekOfYear(DateTime.Now, CalendarWeekRule.FirstDay, DayOfWeek.Monday)
            End Get
        End Property
    End Class
    Public Class Format
        Public Const ddMMyy As String = "ddMMyy"
        Public Const ddMMyyyy As String = "ddMMyyyy"
        Public Const yyMMdd As String = "yyMMdd"
        Public Const ddMMyyyyhhmm24 As String = "ddMMyyyy HH:mm"
    End Class
End Class
