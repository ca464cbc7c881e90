Imports System.IO

Namespace CodeBase
    Public Class MyFile
        <System.Runtime.InteropServices.DllImport("shell32.dll")> _
        Private Shared Function SHGetFileInfo(ByVal pszPath As String, ByVal dwFileAttributes As UInt32, ByRef psfi As SHFILEINFO, ByVal cbSizeFileInfo As UInt32, ByVal uFlags As UInt32) As IntPtr
        End Function

        <System.Runtime.InteropServices.DllImport("user32.dll", SetLastError:=True)> _
        Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
        End Function

        ''' <summary>
        ''' Win32 shell flags for uFlags, combined with Or. SHGFI_LARGEICON is zero, so a large icon
        ''' is what you get whenever SHGFI_SMALLICON is left out.
        ''' </summary>
        Public Const SHGFI_DISPLAYNAME As UInt32 = &H200
        Public Const SHGFI_TYPENAME As UInt32 = &H400
        Public Const SHGFI_ICON As UInt32 = &H100
        Public Const SHGFI_LARGEICON As UInt32 = &H0
        Public Const SHGFI_SMALLICON As UInt32 = &H1

        ''' <summary>
        ''' Returns the shell's registered type description for the file, the same text Explorer
        ''' shows in its Type column.
        ''' </summary>
        Public Shared Function GetRegisteredTypeName(ByVal fileName As String) As String
            Dim sh As New SHFILEINFO()
            SHGetFileInfo(fileName, 0, sh, CUInt(Runtime.InteropServices.Marshal.SizeOf(sh)), SHGFI_TYPENAME)
            Return sh.szTypeName.Trim()
        End Function

        Public Shared Function GetRegisteredIcon(ByVal fileName As String) As Drawing.Icon
            Dim sh As New SHFILEINFO()
            ' SHGFI_ICON together with SHGFI_SMALLICON asks for the small shell icon, not the
            ' large one.
            SHGetFileInfo(fileName, 0, sh, CUInt(Runtime.InteropServices.Marshal.SizeOf(sh)), SHGFI_ICON Or SHGFI_SMALLICON)

            Using tmp As Drawing.Icon = System.Drawing.Icon.FromHandle(sh.hIcon)
                Dim result As Drawing.Icon = CType(tmp.Clone(), Drawing.Icon)
                DestroyIcon(sh.hIcon)
                Return result
            End Using
        End Function

        Public Shared Function Join(ByVal dirPath As String, ByVal fileName As String) As String
            Return Join(dirPath, fileName, False)
        End Function

        ''' <summary>
        ''' The directory is created before the existence check, so a folder can be left behind even
        ''' when the check then throws. The FileNotFoundException thrown here has no message.
        ''' </summary>
        Public Shared Function Join(ByVal dirPath As String, ByVal fileName As String, ByVal createDir As Boolean, _
            ByVal checkIfExists As Boolean) As String
            Dim fullPath As String = Join(dirPath, fileName, createDir)
            If checkIfExists Then
                If Not IO.File.Exists(fullPath) Then
                    Throw New FileNotFoundException
                End If
            End If
            Return fullPath
        End Function

        ''' <summary>
        ''' Resolves against the application's install folder rather than the working directory, so
        ''' the result does not depend on where the process was started from.
        ''' </summary>
        Public Shared Function AppendCurrentDirPath(ByVal fileName As String, ByVal checkIfExists As Boolean) As String
            Dim fullPath As String = Join(My.Application.Info.DirectoryPath, fileName)
            If checkIfExists Then
                If Not IO.File.Exists(fullPath) Then
                    Throw New FileNotFoundException(String.Format("Unable to locate file '{0}' in the specified location", fullPath))
                End If
            End If
            Return fullPath
        End Function

        ''' <summary>
        ''' Only the name part of fileName is kept. Join("C:\Out", "D:\In\a.txt") gives
        ''' "C:\Out\a.txt".
        ''' </summary>
        Public Shared Function Join(ByVal dirPath As String, ByVal fileName As String, ByVal createDir As Boolean) As String

            If createDir Then
                Dim info As IO.DirectoryInfo = New IO.DirectoryInfo(dirPath)
                If Not info.Exists Then
                    info.Create()
                End If
            End If
            ' Adds a backslash only when dirPath, ignoring trailing blanks, does not already end
            ' with one.
            If dirPath.Trim.EndsWith("\") Then
                Return String.Format("{0}{1}", dirPath, Path.GetFileName(fileName))
            Else
                Return String.Format("{0}\{1}", dirPath, Path.GetFileName(fileName))
            End If
        End Function

        ''' <summary>
        ''' The target folder must already exist. The file keeps its name, and File.Move throws if a
        ''' file of that name is already in the target.
        ''' </summary>
        Public Shared Sub Move(ByVal fileName As String, ByVal targetDirectory As String)

            Dim dirInfo As DirectoryInfo = New DirectoryInfo(targetDirectory)
            If Not dirInfo.Exists Then
                Throw New AvInvalidFolderPathException(targetDirectory)
            End If
            File.Move(fileName, Join(targetDirectory, fileName, True))

        End Sub

        ''' <summary>
        ''' Puts a timestamp between the name and the extension. Any directory in fileName is
        ''' dropped, so only the bare name comes back.
        ''' </summary>
        Public Shared Function AppendNow(ByVal fileName As String) As String
            Dim filenameNoExt As String = Path.GetFileNameWithoutExtension(fileName)
            Dim name As String = String.Format("{0}_{1}", filenameNoExt, Date.Now.ToString("ddMMMyyyyHHmmss"))
            Dim extension As String = Path.GetExtension(fileName)
            Return String.Format("{0}{1}", name, extension)
        End Function

        ''' <summary>
        ''' Maps a drive-letter path on a mapped network drive to its UNC form. If Z: is mapped to
        ''' \\server\share, "Z:\data\f.txt" becomes "\\server\share\data\f.txt". Anything else is
        ''' returned unchanged.
        ''' </summary>
        Public Shared Function GetUNCPath(ByVal originalPath As String) As String

            ' The buffer holds 512 characters. A longer remote name makes the call return nonzero,
            ' and the path then comes back unchanged.
            Dim sb As New System.Text.StringBuilder(512)
            Dim size As Integer = sb.Capacity

            If originalPath.Length > 2 AndAlso originalPath(1) = CChar(":") Then

                Dim c As Char = originalPath(0)
                ' Only ASCII drive letters go on to the lookup; any other first character is
                ' returned unchanged.
                If (c >= "a"c AndAlso c <= "z"c) Then
                ElseIf (c >= "A"c AndAlso c <= "Z"c) Then
                Else
                    Return originalPath
                End If

                ' Only the "X:" drive part is passed as the local name.
                Dim resultCode As Integer = WNetGetConnection(originalPath.Substring(0, 2), sb, size)

                If resultCode = 0 Then

                    Dim pathInfo As New DirectoryInfo(originalPath)

                    ' Strips the root, e.g. "Z:\", leaving the relative part to append to the
                    ' share.
                    Dim relativePath As String = IO.Path.GetFullPath(originalPath).Substring(IO.Path.GetPathRoot(originalPath).Length)

                    Return IO.Path.Combine(sb.ToString.TrimEnd(), relativePath)

                End If

            End If

            Return originalPath

        End Function

        ''' <summary>
        ''' With Unicode set, the LPTStr parameters are marshalled as wide strings.
        ''' </summary>
        <System.Runtime.InteropServices.DllImport("mpr.dll", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)> _
        Private Shared Function WNetGetConnection(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> _
            ByVal localName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> _
            ByVal remoteName As System.Text.StringBuilder, ByRef length As Integer) _
            As Integer
        End Function
    End Class
End Namespace
