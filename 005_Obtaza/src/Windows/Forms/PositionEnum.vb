' Four sides, Right, Left, Top and Bottom; Right is 0 and so is the default.
Namespace Windows.Forms
    Public Enum PositionEnum
        Right
        Left
        Top
        Bottom
    End Enum
End Namespace
