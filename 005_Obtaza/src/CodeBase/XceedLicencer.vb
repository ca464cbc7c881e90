Namespace CodeBase
    ''' <summary>
    ''' Licence key strings for the grid and UI component libraries, held in one place for every
    ''' application built on this library.
    ''' </summary>
    Public Class XceedLicencer
        Public Shared GridLicense As String = "<XCEED-GRID-LICENSE-KEY>"
        Public Shared SmartUILicense As String = "<XCEED-SMARTUI-LICENSE-KEY>"
        Public Shared EditorsLicense As String = "<XCEED-EDITORS-LICENSE-KEY>"
        Public Shared ChartLicense As String = "<XCEED-CHART-LICENSE-KEY>"
        Public Shared ValidationLicense As String = "<XCEED-VALIDATION-LICENSE-KEY>"
        Public Shared DockingWindowLicense As String = "<XCEED-DOCKINGWINDOW-LICENSE-KEY>"
    End Class

    ''' <summary>
    ''' "#,###.##" drops trailing zeros, so 1234.5 shows as "1,234.5", while FormatWith2Decimal
    ''' shows "1,234.50". "c2" uses the current culture's currency symbol.
    ''' </summary>
    Public Class OutputFormat
        Public Shared ReadOnly MoneyFormat As String = "#,###.##"
        Public Shared ReadOnly CurrencyFormat As String = "c2"
        Public Shared ReadOnly FormatWith2Decimal As String = "#,###.#0"
    End Class
End Namespace
