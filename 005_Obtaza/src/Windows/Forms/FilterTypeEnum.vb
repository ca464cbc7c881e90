Namespace Windows.Forms
    ''' <summary>
    ''' Represents a Set of File FilterString combination
    ''' </summary>
    ''' <remarks></remarks>
    <Flags()> Public Enum FilterTypeEnum
        ''' <summary>
        ''' Marked Flags, so a caller may pass several choices joined with Or.
        ''' </summary>
        AllFiles = 1
        Images = 2
        Programs = 4
        CommaSeparted = 16
        CustomString = 8
    End Enum
End Namespace
