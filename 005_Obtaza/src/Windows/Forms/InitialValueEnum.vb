Namespace Windows.Forms
    ''' <summary>
    ''' Represent the Value from where the AutoComplete ComboBox draws the Items from
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum InitialValueEnum
        ''' <summary>
        ''' None is 0, the default, where no item source is chosen.
        ''' </summary>
        None
        FromBuddyControl
        Custom
    End Enum

End Namespace
