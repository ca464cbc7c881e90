''' <summary>
''' Shared string codes for gender and yes/no flags, plus format strings for money, two-decimal
''' currency and two-decimal numeric output.
''' </summary>
Public Class Gender
    Public Shared Male As String = "M"
    Public Shared Female As String = "F"
End Class

Public Class YesNoCharacter
    Public Shared Yes As String = "Y"
    Public Shared No As String = "N"
End Class

Public Class OutputFormat
    Public Shared ReadOnly MoneyFormat As String = "#,###.##"
    Public Shared ReadOnly CurrencyFormat As String = "c2"
    Public Shared ReadOnly FormatWith2Decimal As String = "#,###.#0"
End Class
