Imports System.Globalization

Namespace CodeBase
    Public Class MyDateTimeFormat
        Public Shared ddMMyy As String = "ddMMyy"
        Public Shared ddMMyyyy As String = "ddMMyyyy"
        Public Shared yyMMdd As String = "yyMMdd"
        Public Shared ddMMyyyyhhmm24 As String = "ddMMyyyy HH:mm"
    End Class

    ''' <summary>
    ''' Wraps one date for week-range and comparison helpers. Weeks run Sunday to Saturday, and the
    ''' time of day is carried into every result.
    ''' </summary>
    Public Class MyDateTime

        Public Class Formats
            Public Shared ddMMyy As String = "ddMMyy"
            Public Shared ddMMyyyy As String = "ddMMyyyy"
            Public Shared yyMMdd As String = "yyMMdd"
            Public Shared ddMMyyyyhhmm24 As String = "ddMMyyyy HH:mm"
            Public Shared JulianFormat As String = "yyddd"
        End Class


        Private _dateValue As Date

        Public Sub New(ByVal dateValue As DateTime)
            _dateValue = dateValue
        End Sub

        ''' <summary>
        ''' Steps back to the Sunday of the same week; a Wednesday goes back 3 days.
        ''' </summary>
        Public ReadOnly Property WeekStartDate() As Date
            Get
                Dim dayAdj As Integer = 0
                Select Case _dateValue.DayOfWeek
                    Case DayOfWeek.Sunday
                        dayAdj = 0
                    Case DayOfWeek.Monday
                        dayAdj = -1
                    Case DayOfWeek.Tuesday
                        dayAdj = -2
                    Case DayOfWeek.Wednesday
                        dayAdj = -3
                    Case DayOfWeek.Thursday
                        dayAdj = -4
                    Case DayOfWeek.Friday
                        dayAdj = -5
                    Case DayOfWeek.Saturday
                        dayAdj = -6
                End Select
                Return _dateValue.AddDays(dayAdj)
            End Get
        End Property

        ''' <summary>
        ''' Steps forward to the Saturday of the same week; a Wednesday goes forward 3 days.
        ''' </summary>
        Public ReadOnly Property WeekEndDate() As DateTime
            Get
                Dim dayAdj As Integer = 0
                Select Case _dateValue.DayOfWeek
                    Case DayOfWeek.Sunday
                        dayAdj = 6
                    Case DayOfWeek.Monday
                        dayAdj = 5
                    Case DayOfWeek.Tuesday
                        dayAdj = 4
                    Case DayOfWeek.Wednesday
                        dayAdj = 3
                    Case DayOfWeek.Thursday
                        dayAdj = 2
                    Case DayOfWeek.Friday
                        dayAdj = 1
                    Case DayOfWeek.Saturday
                        dayAdj = 0
                End Select
                Return _dateValue.AddDays(dayAdj)

            End Get
        End Property


        ''' <summary>
        ''' Date.Compare includes the time, so two values on the same day at different times are not
        ''' equal.
        ''' </summary>
        Public Shared Function IsGreaterThan(ByVal thisDate As DateTime, ByVal thatDate As DateTime)
            If Date.Compare(thisDate, thatDate) > 0 Then
                Return True
            End If
            Return False
        End Function

        Public Shared Function IsLessThan(ByVal thisDate As DateTime, ByVal thatDate As DateTime)
            If Date.Compare(thisDate, thatDate) < 0 Then
                Return True
            End If
            Return False
        End Function

        Public Shared Function IsDateEqual(ByVal thisDate As DateTime, ByVal thatDate As DateTime)
            If Date.Compare(thisDate, thatDate) = 0 Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Returns the default False whenever the If is not taken.
        ''' </summary>
        Public Function IsGreaterThan(ByVal targetDate As DateTime) As Boolean
            If Date.Compare(Me._dateValue, targetDate) > 0 Then
                Return True
            End If
        End Function
        Public Function IsEqualTo(ByVal targetDate As DateTime) As Boolean
            If Date.Compare(Me._dateValue, targetDate) = 0 Then
                Return True
            End If
        End Function
        Public Function IsLessThan(ByVal targetDate As DateTime) As Boolean
            If Date.Compare(Me._dateValue, targetDate) < 0 Then
                Return True
            End If
        End Function
        Public ReadOnly Property ToDateTime() As DateTime
            Get
                Return _dateValue
            End Get
        End Property


        ''' <summary>
        ''' Compares against the MinValue below, not Date.MinValue.
        ''' </summary>
        Public Shared Function IsMinValue(ByVal inputValue As DateTime) As Boolean
            If Date.Compare(MyDateTime.MinValue, inputValue) = 0 Then
                Return True
            End If
        End Function

        ''' <summary>
        ''' Used as the empty-date marker for IsMinValue; a new value is built on each read.
        ''' </summary>
        Public Shared ReadOnly Property MinValue() As DateTime
            Get
                Return New DateTime(1901, 1, 1, 0, 0, 0)
            End Get
        End Property

        ''' <summary>
        ''' Two-digit year followed by a three-digit day of year; day 45 of a year ending in 07
        ''' gives "07045".
        ''' </summary>
        Public Function ToJulian() As String
            Return String.Format("{0}{1}", _dateValue.Year.ToString.Substring(2), _dateValue.DayOfYear.ToString("000"))
        End Function

        ''' <summary>
        ''' format must equal one of the Formats strings. Parts are taken by position with no
        ''' separators, so "310107" in ddMMyy is day 31, month 01, year 07. A short string makes
        ''' Substring throw, and an out-of-range day or month makes the Date constructor throw.
        ''' </summary>
        Public Shared Function Parse(ByVal dateString As String, ByVal format As String) As Date
            dateString = dateString.Trim
            Dim dateVal As Date

            If format = Formats.yyMMdd Then
                dateVal = New Date(ToYear(dateString.Substring(0, 2)), _
                    dateString.Substring(2, 2), dateString.Substring(4, 2))
            ElseIf format = Formats.ddMMyy Then
                dateVal = New Date(ToYear(dateString.Substring(4, 2)), _
                    dateString.Substring(2, 2), dateString.Substring(0, 2))
            ElseIf format = Formats.ddMMyyyy Then
                dateVal = New Date(dateString.Substring(4, 4), _
                    dateString.Substring(2, 2), dateString.Substring(0, 2))
            Else
                Throw New NotImplementedException("This format is not yet implemented by the parse function in the library")
            End If

            Return dateVal
        End Function

        ''' <summary>
        ''' Gives a two-digit year the current century, so in any year from 2000 to 2099, "99"
        ''' becomes 2099, not 1999.
        ''' </summary>
        Public Shared Function ToYear(ByVal yearPart As String) As Integer
            Return String.Format("{0}{1}", Date.Now.Year.ToString.Substring(0, 2), yearPart)
        End Function

        ''' <summary>
        ''' The same week calculations applied to today, with the time at midnight.
        ''' </summary>
        Public Class Today
            Public Shared ReadOnly Property WeekStartDate() As Date
                Get
                    Dim dayAdj As Integer = 0
                    Select Case Date.Today.DayOfWeek
                        Case DayOfWeek.Sunday
                            dayAdj = 0
                        Case DayOfWeek.Monday
                            dayAdj = -1
                        Case DayOfWeek.Tuesday
                            dayAdj = -2
                        Case DayOfWeek.Wednesday
                            dayAdj = -3
                        Case DayOfWeek.Thursday
                            dayAdj = -4
                        Case DayOfWeek.Friday
                            dayAdj = -5
                        Case DayOfWeek.Saturday
                            dayAdj = -6
                    End Select
                    Return Date.Today.AddDays(dayAdj)
                End Get
            End Property

            ''' <summary>
            ''' Saturday of the current week, at midnight.
            ''' </summary>
            Public ReadOnly Property EndEndDate() As DateTime
                Get
                    Dim dayAdj As Integer = 0
                    Select Case Date.Today.DayOfWeek
                        Case DayOfWeek.Sunday
                            dayAdj = 6
                        Case DayOfWeek.Monday
                            dayAdj = 5
                        Case DayOfWeek.Tuesday
                            dayAdj = 4
                        Case DayOfWeek.Wednesday
                            dayAdj = 3
                        Case DayOfWeek.Thursday
                            dayAdj = 2
                        Case DayOfWeek.Friday
                            dayAdj = 1
                        Case DayOfWeek.Saturday
                            dayAdj = 0
                    End Select
                    Return Date.Today.AddDays(dayAdj)

                End Get
            End Property

            Public Shared ReadOnly Property FirstDayOfYear() As Date
                Get
                    Return New DateTime(Date.Today.Year, 1, 1)
                End Get
            End Property

            ''' <summary>
            ''' Week 1 starts on 1 January and weeks begin on Monday, unlike WeekStartDate, which
            ''' uses Sunday. The result follows the current culture's calendar.
            ''' </summary>
            Public Shared ReadOnly Property WeekNumber() As Integer
                Get
                    Dim currentCulture As CultureInfo = System.Globalization.CultureInfo.CurrentCulture
                    Return currentCulture.Calendar.GetWeekOfYear(Date.Now, CalendarWeekRule.FirstDay, System.DayOfWeek.Monday)
                End Get
            End Property
        End Class
    End Class
End Namespace
