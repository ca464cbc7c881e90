Namespace Windows.Forms
    ''' <summary>
    ''' Contract for a long task that reports its work through events; a listener subscribes to each
    ''' event it needs.
    ''' </summary>
    Public Interface ISupportProgress
        ''' <summary>
        ''' Raised at the start of any long process
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Event ProcessStart(ByVal sender As Object, ByVal e As System.EventArgs)

        ''' <summary>
        ''' Raised at the end of any process
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Event ProcessEnd(ByVal sender As Object, ByVal e As System.EventArgs)

        ''' <summary>
        ''' Raised at the start of an Step of a Process
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Event StepStart(ByVal sender As Object, ByVal e As StepStartEventArgs)

        ''' <summary>
        ''' Raised when there is a change in the progress of a Step
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Event StepProgress(ByVal sender As Object, ByVal e As StepProgressEventArgs)

        ''' <summary>
        ''' Raised when the Step ends
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Event StepEnd(ByVal sender As Object, ByVal e As StepEndEventArgs)

        ''' <summary>
        ''' Step errors and warnings have their own events, apart from StepEnd, so a listener
        ''' watching only StepEnd never sees them.
        ''' </summary>
        Event StepError(ByVal sender As Object, ByVal e As StepErrorEventArgs)

        Event StepWarning(ByVal sender As Object, ByVal e As StepWarningEventArgs)


        Function GetTitle() As String
        Function GetDescription() As String
        ''' <summary>
        ''' Returns Object, so a caller must cast it to the type it expects.
        ''' </summary>
        Function GetDataSource() As Object
    End Interface
End Namespace
