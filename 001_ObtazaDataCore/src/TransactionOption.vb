    ''' <summary>
    ''' Lists the different options for Transaction
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum TransactionOption
        ''' <summary>
        ''' RequiresNew takes 0, so an unset option reads as RequiresNew.
        ''' </summary>
        RequiresNew
        UseTransaction
    End Enum
