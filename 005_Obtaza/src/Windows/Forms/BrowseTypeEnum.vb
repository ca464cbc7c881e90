' Lists the browse kinds: open file, save file, folder, colour and font.
Namespace Windows.Forms
    Public Enum BrowseTypeEnum
        OpenFile
        SaveFile
        Folder
        Color
        Font
    End Enum
End Namespace
