Imports System.Runtime.InteropServices

Namespace CodeBase
    ''' <summary>
    ''' Field order and the fixed string sizes must match the native SHFILEINFO layout, or later
    ''' fields read from the wrong offset.
    ''' </summary>
    Public Structure SHFILEINFO

        Public hIcon As IntPtr            ' : handle to the icon that represents the file
        Public iIcon As Integer          ' : index of the icon
        Public dwAttributes As UInteger ' : SFGAO_ flags
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String

    End Structure
End Namespace
