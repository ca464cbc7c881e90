    ''' <summary>
    ''' Two ways to join conditions; And is 0, so an unset value means And.
    ''' </summary>
    Public Enum LogicalOperator
        [And] = 0
        [Or] = 1
    End Enum
