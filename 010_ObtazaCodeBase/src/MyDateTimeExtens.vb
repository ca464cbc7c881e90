''' <summary>
''' Date helpers: MyDateTimeFormat and MyDateTime.Formats hold the same pattern strings, and Parse
''' compares its format argument with the Formats fields by value, so either class can be passed.
''' MyDateTime wraps one DateTime for week bounds, comparisons and a year-plus-day-of-year string.
''' Its shared members compare dates, parse fixed-width strings and expand two-digit years against
''' the current century. The nested Today class recomputes week and year values from the system
''' clock on each read.
''' </summary>
Public Class MyDateTimeFormat

    Public Shared ddMMyy As String = "ddMMyy"
    Public Shared ddMMyyyy As String = "ddMMyyyy"
    Public Shared yyMMdd As String = "yyMMdd"
    ''' <summary>
    ''' Holds "ddMMyyyy HH:mm", so output starts with a two-digit day.
    ''' </summary>
    Public Shared ddMMyyyyhhmm24 As String = "ddMMyyyy HH:mm"

End Class

Public Class MyDateTime
    ''' <summary>
    ''' Declared without a return type, so the Boolean comes back boxed as Object; the one-argument
    ''' instance overload returns Boolean.
    ''' </summary>
    Shared Function IsGreaterThan(ByVal thisDate As Date, ByVal thatDate As Date)
        If thisDate > thatDate Then
            Return True
        End If
        Return False
    End Function

    Shared Function IsLessThan(ByVal thisDate As Date, ByVal thatDate As Date)
        If thisDate < thatDate Then
            Return True
        End If
        Return False
    End Function

    Shared Function IsDateEqual(ByVal thisDate As Date, ByVal thatDate As Date)
        If thisDate = thatDate Then
            Return True
        End If
        Return False
    End Function


    Private _dateValue As DateTime
    Public Sub New(ByVal dateValue As DateTime)
        Me._dateValue = dateValue
    End Sub


    ''' <summary>
    ''' Steps back to the Sunday that starts the week; a Wednesday gets diff -3. AddDays keeps the
    ''' time of day, so the result is midnight only if the input was.
    ''' </summary>
    Public ReadOnly Property WeekStartDate As Date

        Get
            Dim diff As Integer = 0
            Select Case _dateValue.DayOfWeek
                Case DayOfWeek.Sunday ' -0 
                    diff = 0
                Case DayOfWeek.Monday ' -1
                    diff = -1
                Case DayOfWeek.Tuesday '-2
                    diff = -2
                Case DayOfWeek.Wednesday '-3
                    diff = -3
                Case DayOfWeek.Thursday '-4
                    diff = -4
                Case DayOfWeek.Friday '-5
                    diff = -5
                Case DayOfWeek.Saturday '-6
                    diff = -6
            End Select
            Return _dateValue.AddDays(diff)
        End Get

    End Property

    ''' <summary>
    ''' Mirrors WeekStartDate but moves forward to Saturday: a Thursday gets diff 2, a Saturday
    ''' stays put, and the time of day carries over.
    ''' </summary>
    Public ReadOnly Property WeekEndDate As Date
        Get
            Dim diff As Integer = 0
            Select Case _dateValue.DayOfWeek
                Case DayOfWeek.Sunday '+6
                    diff = 6
                Case DayOfWeek.Monday '+5
                    diff = 5
                Case DayOfWeek.Tuesday '+4
                    diff = 4
                Case DayOfWeek.Wednesday '+3
                    diff = 3
                Case DayOfWeek.Thursday '+2
                    diff = 2
                Case DayOfWeek.Friday '+1
                    diff = 1
                Case DayOfWeek.Saturday '-0
                    diff = 0
            End Select
            Return _dateValue.AddDays(diff)
        End Get

    End Property

    ''' <summary>
    ''' The function result starts as False and is set only when the condition holds, so equal dates
    ''' return False.
    ''' </summary>
    Public Function IsGreaterThan(ByVal targetDate As Date) As Boolean
        If _dateValue > targetDate Then
            IsGreaterThan = True
        End If
    End Function

    Public Function IsEqualTo(ByVal targetDate As Date) As Boolean
        If _dateValue = targetDate Then
            IsEqualTo = True
        End If
    End Function

    Public Function IsLessThan(ByVal targetDate As Date) As Boolean
        If Me._dateValue < targetDate Then
            IsLessThan = True
        End If
    End Function

    Public ReadOnly Property ToDateTime() As Date
        Get
            Return _dateValue
        End Get
    End Property

    ''' <summary>
    ''' Compares against MinValue exactly, time included, so any other moment returns the default
    ''' False.
    ''' </summary>
    Shared Function IsMinValue(ByVal inputValue As Date) As Boolean
        If MinValue = inputValue Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' A new Date is built on each read. Date.MinValue is a different value and does not match
    ''' IsMinValue.
    ''' </summary>
    Public Shared ReadOnly Property MinValue As Date
        Get
            Return New Date(1901, 1, 1, 0, 0, 0)
        End Get
    End Property

    ''' <summary>
    ''' Substring(2) keeps the year digits after the first two, and the day of year is padded to
    ''' three digits: year 2025 with day-of-year 45 gives "25045".
    ''' </summary>
    Public Function ToJulian() As String
        Return String.Format("{0}{1}", _dateValue.Year.ToString.Substring(2), _dateValue.DayOfYear.ToString("000"))
    End Function

    ''' <summary>
    ''' Input is trimmed, then cut at fixed positions. yyMMdd reads the year from characters 0-1,
    ''' the month from 2-3 and the day from 4-5; ddMMyy reads the day from 0-1, the month from 2-3
    ''' and the year from 4-5; ddMMyyyy takes a four-digit year from 4-7. Short input makes
    ''' Substring throw, non-digits make CInt throw, and an impossible month or day makes the Date
    ''' constructor throw.
    ''' </summary>
    Public Shared Function Parse(ByVal dateString As String, ByVal format As String) As Date
        dateString = dateString.Trim
        Dim d As Date
        If format = Formats.yyMMdd Then
            d = New Date(ToYear(dateString.Substring(0, 2)), _
                              CInt(dateString.Substring(2, 2)), _
                              CInt(dateString.Substring(4, 2)))
        ElseIf format = Formats.ddMMyy Then
            d = New Date(ToYear(dateString.Substring(4, 2)), CInt(dateString.Substring(2, 2)), CInt(dateString.Substring(0, 2)))
        ElseIf format = Formats.ddMMyyyy Then
            d = New Date(CInt(dateString.Substring(4, 4)), CInt(dateString.Substring(2, 2)), CInt(dateString.Substring(0, 2)))
        Else
            Throw New NotImplementedException("This format is not yet implemented by the parse function in the library")
        End If

        Return d


    End Function
    Public Class Formats
        Public Shared ddMMyy As String = "ddMMyy"
        Public Shared ddMMyyyy As String = "ddMMyyyy"
        Public Shared yyMMdd As String = "yyMMdd"
        Public Shared ddMMyyyyhhmm24 As String = "ddMMyyyy HH:mm"
        Public Shared JulianFormat As String = "yyddd"
    End Class
    ''' <summary>
    ''' Prefixes the first two digits of the current year: while the year is 2025, yearPart "07"
    ''' becomes 2007 and "99" becomes 2099.
    ''' </summary>
    Public Shared Function ToYear(ByVal yearPart As String) As Integer
        Return CInt(String.Format("{0}{1}", Date.Now.Year.ToString.Substring(0, 2), yearPart))
    End Function

    Public Class Today
        Public Shared ReadOnly Property WeekStartDate As Date

            Get
                Dim diff As Integer = 0
                Select Case Date.Today.DayOfWeek
                    Case DayOfWeek.Sunday ' -0 
                        diff = 0
                    Case DayOfWeek.Monday ' -1
                        diff = -1
                    Case DayOfWeek.Tuesday '-2
                        diff = -2
                    Case DayOfWeek.Wednesday '-3
                        diff = -3
                    Case DayOfWeek.Thursday '-4
                        diff = -4
                    Case DayOfWeek.Friday '-5
                        diff = -5
                    Case DayOfWeek.Saturday '-6
                        diff = -6
                End Select
                Return Date.Today.AddDays(diff)
            End Get

        End Property

        ''' <summary>
        ''' Unlike the other members of Today, it is not Shared, so reading it needs an instance. It
        ''' returns the Saturday that ends the current week.
        ''' </summary>
        Public ReadOnly Property EndEndDate As Date
            Get
                Dim diff As Integer = 0
                Select Case Date.Today.DayOfWeek
                    Case DayOfWeek.Sunday '+6
                        diff = 6
                    Case DayOfWeek.Monday '+5
                        diff = 5
                    Case DayOfWeek.Tuesday '+4
                        diff = 4
                    Case DayOfWeek.Wednesday '+3
                        diff = 3
                    Case DayOfWeek.Thursday '+2
                        diff = 2
                    Case DayOfWeek.Friday '+1
                        diff = 1
                    Case DayOfWeek.Saturday '-0
                        diff = 0
                End Select
                Return Date.Today.AddDays(diff)
            End Get
        End Property

        Public Shared ReadOnly Property FirstDayOfYear As Date
            Get
                Dim thisDate As Date = Date.Today
                Return New Date(thisDate.Year, 1, 1)
            End Get
        End Property

        ''' <summary>
        ''' Counts weeks with the current culture's calendar, starting weeks on Monday. Week 1 is
        ''' the week that holds the year's first day, even if that week is partial.
        ''' </summary>
        Public Shared ReadOnly Property WeekNumber As Integer
            Get
                Dim cult As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
                Return cult.Calendar.GetWeekOfYear _
                (Date.Now, System.Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)

            End Get

        End Property


    End Class

End Class
