' Loads the system program list when the form opens, binds it to the grid through a binding
' source, then shows nine captioned columns in a fixed order.
Namespace Windows.Forms
Public Class ManageSysProgramForm

    Private Sub ManageSysProgramForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.CursorBusy()
            Dim oSysPrograms As New SysPrograms()
            oSysPrograms.Load()
            Me.BindingSource1.DataSource = oSysPrograms
            Me.InitializeGridControl()
        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            ' Runs in Finally so the busy cursor is reset whether loading succeeds or the error is
            ' handled.
            Me.CursorDefault()
        End Try
    End Sub

    Private Sub InitializeGridControl()
        With Me.xgrid
            ' Hiding every column first leaves only the nine shown below, each given a position,
            ' caption and width.
            .HideAllColumns()
            .ApplyVisualStyleSheet1()
            .ShowColumn("SysProgramID", 0, "ID", 20)
            .ShowColumn("SysProgramName", 1, "Program Name", 80)
            .ShowColumn("ExecutablePath", 2, "Executable Path", 180)
            .ShowColumn("LogDir", 3, "Log Path", 200)
            .ShowColumn("ScheduleInfo", 4, "Schedule", 100)
            .ShowColumn("LastRunTime", 5, "Last Run Time", 120)
            .ShowColumn("LastRunStatus", 6, "Status", 100)
            .ShowColumn("NextRunTime", 7, "Next Run Time", 120)
            .ShowColumn("Creator", 8, "Creator", 100)
        End With
    End Sub

End Class
End Namespace
