Namespace Windows.Forms
    ''' <summary>
    ''' Represents a set of predefined Button Layouts
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ButtonPanelLayoutType
        ''' <summary>
        ''' Values start at 1, so an unset field (0) matches no layout.
        ''' </summary>
        OkCancel = 1
        SaveCancelClose = 2
        CloseOnly = 3
    End Enum
End Namespace
