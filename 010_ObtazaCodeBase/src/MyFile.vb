Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Drawing

''' <summary>
''' Field order and the fixed string sizes must match what SHGetFileInfo writes; moving or resizing
''' a field breaks the marshalling.
''' </summary>
<StructLayout(LayoutKind.Sequential)> _
Public Structure SHFILEINFO
    Public hIcon As IntPtr ' : icon 
    Public iIcon As Integer ' : icoIndex
    Public dwAttributes As UInt32 ' : SFGAO_ flags 
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
End Structure
Public Class MyFile


    ''' <summary>
    ''' Gets the name of the registered 
    ''' type name that is associated
    ''' with the given file. If there
    ''' is no associated type, the
    ''' type name Is returned as "File"
    ''' </summary>
    ''' <param name="fileName">The filename To Find the type name For.</param>
    ''' <returns>The registered type name For the given file, Or "File" If there Is none.</returns>
    Public Shared Function GetRegisteredTypeName(ByVal fileName As String) As String
        Dim info As New SHFILEINFO()
        SHGetFileInfo(fileName, 0, info, CUInt(Marshal.SizeOf(info)), SHGFI_TYPENAME)
        Return info.szTypeName.Trim()
    End Function
    ''' <summary>
    ''' Gets the icon that is registered For the given file.
    ''' If there Is no associated icon, a Default winforms icon (xp style)
    ''' Is returned.
    ''' </summary>
    ''' <param name="fileName">The filename To Find the icon For.</param>
    ''' <returns>The registered icon For the given file, Or a winforms icon If there Is none.</returns>
    Public Shared Function GetRegisteredIcon(ByVal fileName As String) As Icon
        Dim info As New SHFILEINFO()
        ' Without SHGFI_SMALLICON the call returns the large icon instead.
        SHGetFileInfo(fileName, 0, info, CUInt(Marshal.SizeOf(info)), SHGFI_ICON Or SHGFI_SMALLICON)
        If info.hIcon = IntPtr.Zero Then
            Return SystemIcons.Application
        End If
        Dim ico As Icon = DirectCast(Icon.FromHandle(info.hIcon).Clone(), Icon)
        DestroyIcon(info.hIcon)
        Return ico
    End Function


#Region "UNC Functions"
    Public Shared Function Join(ByVal dirPath As String, ByVal fileName As String) As String
        Return Join(dirPath, fileName, False)
    End Function
    ''' <summary>
    ''' Directory creation runs before the existence check, so a new folder stays even when this
    ''' throws.
    ''' </summary>
    Public Shared Function Join(ByVal dirPath As String, ByVal fileName As String, ByVal createDir As Boolean, ByVal checkIfExists As Boolean) As String
        Dim toReturn As String = Join(dirPath, fileName, createDir)
        If checkIfExists Then
            If Not File.Exists(toReturn) Then
                Throw New FileNotFoundException()
            End If
        End If

        Return toReturn
    End Function
    Public Shared Function AppendCurrentDirPath(ByVal fileName As String, ByVal checkIfExists As Boolean) As String
        Dim toReturn As String = Join(My.Application.Info.DirectoryPath, fileName)
        If checkIfExists Then
            If Not File.Exists(toReturn) Then
                Throw New FileNotFoundException(String.Format("Unable to locate file '{0}' in the specified location", toReturn))
            End If
        End If

        Return toReturn
    End Function
    ''' <summary>
    ''' Only the file-name part of fileName is kept: Join("C:\Out", "D:\In\a.txt") gives
    ''' "C:\Out\a.txt". A backslash is added only when dirPath lacks one.
    ''' </summary>
    Public Shared Function Join(ByVal dirPath As String, ByVal fileName As String, ByVal createDir As Boolean) As String
        If createDir Then
            Dim dirInfo As New DirectoryInfo(dirPath)
            If Not dirInfo.Exists Then
                dirInfo.Create()
            End If
        End If

        If dirPath.Trim.EndsWith("\") Then
            Return String.Format("{0}{1}", dirPath, Path.GetFileName(fileName))
        Else
            Return String.Format("{0}\{1}", dirPath, Path.GetFileName(fileName))
        End If
    End Function

    ''' <summary>
    ''' The target folder must already exist. The file keeps its name, and File.Move throws if that
    ''' name is already taken there.
    ''' </summary>
    Public Shared Sub Move(ByVal fileName As String, ByVal targetDirectory As String)
        Dim dirinfo As New DirectoryInfo(targetDirectory)
        If Not dirinfo.Exists Then
            Throw New AvInvalidFolderPathException(targetDirectory)
        End If

        File.Move(fileName, MyFile.Join(targetDirectory, fileName, True))
    End Sub
    ''' <summary>
    ''' Drops the directory: "C:\x\report.txt" becomes "report_" plus day, culture month
    ''' abbreviation, year and 24-hour time to the second, then ".txt".
    ''' </summary>
    Public Shared Function AppendNow(ByVal fileName As String) As String
        Dim onlyFileName As String = Path.GetFileNameWithoutExtension(fileName)
        Dim stampedFileName As String = String.Format("{0}_{1}", onlyFileName, DateTime.Now.ToString("ddMMMyyyyHHmmss"))
        Dim extension As String = Path.GetExtension(fileName)
        Return String.Format("{0}{1}", stampedFileName, extension)
    End Function
    ''' <summary>
    ''' With Z: mapped to "\\host\share", "Z:\docs\a.txt" becomes "\\host\share\docs\a.txt". Other
    ''' paths, including "C:" alone, come back unchanged.
    ''' </summary>
    Public Shared Function GetUNCPath(ByVal originalPath As String) As String
        Dim sb As New StringBuilder(512)
        Dim size As Integer = sb.Capacity
        If originalPath.Length > 2 AndAlso originalPath(1) = ":"c Then
            Select Case originalPath(0)
                Case "a"c To "z"c ' a-z
                Case "A"c To "Z"c ' A-Z
                Case Else
                    Return originalPath ' not a legit drive letter
            End Select
            ' Zero means success. A local drive, or a remote name longer than the 512-character
            ' buffer, gives a non-zero code and the original path.
            Dim errorCode = WNetGetConnection(originalPath.Substring(0, 2), sb, size)
            If errorCode = 0 Then
                Dim dir As DirectoryInfo = New DirectoryInfo(originalPath)
                ' GetFullPath resolves "." and ".." before the "Z:\" root is cut off, leaving
                ' "docs\a.txt".
                Dim relativePath = Path.GetFullPath(originalPath).Substring(Path.GetPathRoot(originalPath).Length)
                Return Path.Combine(sb.ToString().TrimEnd(), relativePath)
            End If
        End If
        Return originalPath
    End Function
#End Region

    Public Const SHGFI_DISPLAYNAME As UInt32 = &H200    ' get display name
    Public Const SHGFI_TYPENAME As UInt32 = &H400    ' get type name
    Public Const SHGFI_ICON As UInt32 = &H100    ' get icon 
    Public Const SHGFI_LARGEICON As UInt32 = &H0      ' get large icon 
    Public Const SHGFI_SMALLICON As UInt32 = &H1      ' get small icon 

    <DllImport("shell32.dll", EntryPoint:="SHGetFileInfo")> _
    Private Shared Function SHGetFileInfo(ByVal pszPath As String, ByVal dwFileAttributes As UInt32, _
        ByRef psfi As SHFILEINFO, ByVal cbSizeFileInfo As UInt32, _
        ByVal uFlags As UInt32) As IntPtr
    End Function

    <DllImport("user32.dll")> _
    Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Unicode binds to WNetGetConnectionW, so length counts characters.
    ''' </summary>
    Private Declare Unicode Function WNetGetConnection Lib "mpr.dll" (<MarshalAs(UnmanagedType.LPTStr)> ByVal localName As String, _
 <MarshalAs(UnmanagedType.LPTStr)> ByVal remoteName As StringBuilder, ByRef length As Integer) As Integer


End Class
