' A user-control base that derived content controls build on. InitializeContent records the name
' exposed by ControlName and tints the background from the configured ThemeColor setting. IsDirty,
' UnloadControl, HandleError and the cursor helpers give subclasses shared hooks for change
' tracking, unloading, error display and busy feedback.
Imports TD.Eyefinder

Namespace Windows.Forms
Public Class ContentBaseControl
    Inherits System.Windows.Forms.UserControl

    Protected _controlName As String = "ContentBaseControl"
    Private _formIsDirty As Boolean = False


    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub


    Protected Overridable Property IsDirty() As Boolean
        Get
            Return Me._formIsDirty
        End Get
        Set(ByVal value As Boolean)
            Me._formIsDirty = value
        End Set
    End Property

    Public ReadOnly Property ControlName() As String
        Get
            Return Me._controlName
        End Get
    End Property

    ''' <summary>
    ''' Both lookups are guarded: a missing ThemeColor key leaves the name empty, and any exception
    ''' from applying the color is swallowed, so theme problems never stop initialization.
    ''' </summary>
    Public Overridable Overloads Function InitializeContent(ByVal args As Object, ByVal controlName As String) As Boolean
        Me._controlName = controlName
        Dim themeColor As String = String.Empty
        Try
            themeColor = Obtaza.CodeBase.MyConfigFile.AppSettings.GetValue("ThemeColor")
        Catch ex As Obtaza.CodeBase.AvAppsettingsKeyNotFoundException
        End Try

        Try
            Me.BackColor = System.Drawing.Color.FromName(themeColor)
        Catch ex As Exception
        End Try
    End Function

    Protected Sub HandleError(ByVal ex As Exception)
        MsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.ProductName)
    End Sub

    ''' <summary>
    ''' The base version always reports True, and subclasses override it to report otherwise.
    ''' </summary>
    Public Overridable Function UnloadControl() As Boolean
        Return True
    End Function


    Protected Sub CursorBusy()
        Me.Cursor = Cursors.WaitCursor
    End Sub

    Protected Sub CursorDefault()
        Me.Cursor = Cursors.Default
    End Sub

End Class
End Namespace
