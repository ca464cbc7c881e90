Imports Obtaza.Data.Core
Imports Obtaza.Security
Imports Obtaza.Windows.Forms
Imports Obtaza.Windows.Forms.XGrid

' The library's dialogs under a "Dialogs" menu: each entry makes the screen ready as its callers would.
Module DialogsMenu
    Private Function Made(Of T As Form)(ByVal f As T, ByVal init As Action(Of T)) As Form
        init(f)
        Return f
    End Function

    Public Sub AddDialogs(ByVal main As MainForm)
        main.Add("Dialogs", "Mail service", Function() Made(New MailServiceSetupForm, Sub(f) f.InitializeForm(1)))
        main.Add("Dialogs", "Field settings", Function() Made(New ManageFieldSettingForm, Sub(f) f.InitializeForm()))
        main.Add("Dialogs", "Scheduled programs", Function() New ManageSysProgramForm)
        main.Add("Dialogs", "Default folders", Function() New ManagePathForm)
        main.Add("Dialogs", "Notes", Function() New NotesForm)
        main.Add("Dialogs", "Image viewer", Function() New ImageViewerForm)
        main.Add("Dialogs", "Pick roles", Function() Made(New ListSelectionForm, Sub(f)
                                                                                    Dim roles As New SysRoles
                                                                                    roles.Load()
                                                                                    For Each r As SysRole In roles
                                                                                        f.AvailableList.Add(New Obtaza.CodeBase.ListItem(r.RoleName, r.SysRoleID.ToString()))
                                                                                    Next
                                                                                    f.InitializeForm()
                                                                                End Sub))
        main.Add("Dialogs", "Progress", Function() Made(New ProgressForm, Sub(f) AddHandler f.OnFormOpened, Sub(s, e)
                                                                                                               f.ProgressTitle = "Loading the users"
                                                                                                               f.InitProgressBar(1)
                                                                                                               Call New SysUsers().Load()
                                                                                                               f.IncrementProgress()
                                                                                                               e.ReturnedDialogResult = DialogResult.OK
                                                                                                           End Sub))
        main.Add("Dialogs", "Progress grid", Function()
                                                 Dim job As New LoadJob
                                                 Return Made(New ProgressGrid(job), Sub(g) AddHandler g.Shown, Sub() job.Run())
                                             End Function)
        main.Add("Dialogs", "Query builder", Function() Made(New QueryBuilder, Sub(f)
                                                                                  f.QueryFields = New QueryFieldsCollection From {New QueryField("Username", "User name", GetType(String)),
                                                                                      New QueryField("LastName", "Last name", GetType(String)), New QueryField("DateCreated", "Created", GetType(Date))}
                                                                                  f.InitializeForm()
                                                                              End Sub))
        main.Add("Dialogs", "Users grid", AddressOf UsersGrid)
    End Sub

    ' The users in the library's grid, with its print, preview, Excel and PDF buttons and its context menu.
    Private Function UsersGrid() As Form
        Dim f As New Form With {.Text = "Users", .ClientSize = New Size(760, 420)}
        Dim grid As New XGridControl With {.Dock = DockStyle.Fill}
        grid.FixedHeaderRows.Add(New Xceed.Grid.ColumnManagerRow)
        Dim bar As New ToolStrip
        For Each name As String In {"toolPrint", "toolPreview", "toolExcel", "toolPdf"}
            bar.Items.Add(New ToolStripButton With {.Name = name})
        Next
        f.Controls.Add(grid)
        f.Controls.Add(bar)
        Dim users As New SysUsers
        users.Load()
        grid.DataSource = users
        grid.AttachToolbarHandlers(bar)
        grid.ActivateContextMenu()
        Return f
    End Function

    ' A job that the progress grid follows: it loads the users, the roles and the companies, one step each.
    Private Class LoadJob
        Implements ISupportProgress
        Public Event ProcessStart(ByVal sender As Object, ByVal e As EventArgs) Implements ISupportProgress.ProcessStart
        Public Event ProcessEnd(ByVal sender As Object, ByVal e As EventArgs) Implements ISupportProgress.ProcessEnd
        Public Event StepStart(ByVal sender As Object, ByVal e As StepStartEventArgs) Implements ISupportProgress.StepStart
        Public Event StepProgress(ByVal sender As Object, ByVal e As StepProgressEventArgs) Implements ISupportProgress.StepProgress
        Public Event StepEnd(ByVal sender As Object, ByVal e As StepEndEventArgs) Implements ISupportProgress.StepEnd
        Public Event StepError(ByVal sender As Object, ByVal e As StepErrorEventArgs) Implements ISupportProgress.StepError
        Public Event StepWarning(ByVal sender As Object, ByVal e As StepWarningEventArgs) Implements ISupportProgress.StepWarning
        Private ReadOnly _users As New SysUsers

        Public Function GetTitle() As String Implements ISupportProgress.GetTitle
            Return "Load"
        End Function
        Public Function GetDescription() As String Implements ISupportProgress.GetDescription
            Return "Loads the users, roles and companies"
        End Function
        Public Function GetDataSource() As Object Implements ISupportProgress.GetDataSource
            Return _users
        End Function

        Public Sub Run()
            RaiseEvent ProcessStart(Me, EventArgs.Empty)
            Dim loads As Func(Of Boolean)() = {Function() _users.Load(), Function() (New SysRoles).Load(), Function() (New SysCompanies).Load()}
            Dim names As String() = {"Users", "Roles", "Companies"}
            For i As Integer = 0 To loads.Length - 1
                Dim start As New StepStartEventArgs(i, names(i), True)
                RaiseEvent StepStart(Me, start)
                Try
                    Dim found As Boolean = loads(i)()
                    If Not found Then RaiseEvent StepWarning(Me, New StepWarningEventArgs(i, names(i) & ": none found", ""))
                    Dim done As New StepEndEventArgs(i, True, Not found)
                    RaiseEvent StepEnd(Me, done)
                    If done.Cancel Then Exit For
                Catch ex As Exception
                    RaiseEvent StepError(Me, New StepErrorEventArgs(i, names(i) & " failed", ex.Message))
                    RaiseEvent StepEnd(Me, New StepEndEventArgs(i, False, False))
                End Try
            Next
            RaiseEvent ProcessEnd(Me, EventArgs.Empty)
        End Sub
    End Class
End Module
