Namespace Windows.Forms
    ''' <summary>
    ''' Represents a Button display format
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum VisualStyleEnum
        ''' <summary>
        ''' TextOnly takes 0 and is the default; values follow member order.
        ''' </summary>
        TextOnly
        TextWithElipses
        IconOnly
        TextAndIcon
    End Enum
End Namespace
