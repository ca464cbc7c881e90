Namespace Windows.Forms

    ''' <summary>
    ''' Represents a Button Type
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ButtonType
        ''' <summary>
        ''' Save takes 0, so an unset ButtonType reads as Save.
        ''' </summary>
        Save
        Cancel
        Close
        Ok
        Standard
    End Enum
End Namespace
