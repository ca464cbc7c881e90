' Shows the progress of a multi-step process in a grid. It subscribes to the ISupportProgress
' events of the manager given to its constructor, adds one row per started step, and updates that
' row's icon, action text, status and message as progress, warning, error and end events arrive.
' Each step handler checks for a pending Stop click, asks the user to confirm, and returns the
' answer through e.Cancel. When the process ends, the form counts rows by status into summary
' labels, re-enables Close, View Data and Save Report, and allows itself to be closed again. The
' text report is built from the grid rows and those summary labels.
Imports System.ComponentModel

Namespace Windows.Forms

Public Class ProgressGrid

#Region " Private "
#Region " Variables "
    ''' <summary>
    ''' Source of every progress event; its handlers are attached explicitly in AddProcessHandlers
    ''' rather than through Handles clauses.
    ''' </summary>
    Private WithEvents _processManager As ISupportProgress

#End Region

#Region " Functions "
    ''' <summary>
    ''' Called only from the constructor that receives a manager, and before InitializeForm, so
    ''' every event the manager raises afterwards reaches the handlers below.
    ''' </summary>
    Private Sub AddProcessHandlers()
        AddHandler _processManager.ProcessEnd, AddressOf processManager_ProcessEnd
        AddHandler _processManager.ProcessStart, AddressOf processManager_ProcessStart
        AddHandler _processManager.StepEnd, AddressOf processManager_StepEnd
        AddHandler _processManager.StepError, AddressOf processManager_StepError
        AddHandler _processManager.StepWarning, AddressOf processManager_StepWarning
        AddHandler _processManager.StepProgress, AddressOf processManager_StepProgress
        AddHandler _processManager.StepStart, AddressOf processManager_StepStart
    End Sub

    Private Sub processManager_ProcessEnd(ByVal sender As Object, ByVal e As System.EventArgs)

        ' _processFailed is set by any StepError during the run, so a single failed step shows the
        ' error picture even if every later step succeeds.
        If _processFailed Then
            picStatus.Image = imagelist32x32.Images(2)
            lblStatus.Text = STATUS_ERROR

        Else
            picStatus.Image = imagelist32x32.Images(1)
            lblStatus.Text = STATUS_SUCCESS
        End If

        ' Each count filters the table behind ProcessInfoBindingSource on its Status column;
        ' StepEnd stores one status per row, so a step that succeeded with warnings counts only as
        ' Warning.
        With New DataView(CType(ProcessInfoBindingSource.DataSource, DataTable))
            .RowFilter = String.Format("Status='{0}'" _
                             , STATUS_SUCCESS)
            lblSuccessCount.Text = .Count

        End With

        With New DataView(CType(ProcessInfoBindingSource.DataSource, DataTable))
            .RowFilter = String.Format("Status='{0}'" _
                             , STATUS_ERROR)
            lblErrorCount.Text = .Count

        End With

        With New DataView(CType(ProcessInfoBindingSource.DataSource, DataTable))
            .RowFilter = String.Format("Status='{0}'" _
                             , STATUS_WARNING)
            lblWarningCount.Text = .Count

        End With

        ' The total is taken from the grid's rows rather than the table, and equals the number of
        ' steps that were started.
        lblTotalCount.Text = xgridSteps.DataRows.Count

        btnClose.Enabled = True
        btnStop.Enabled = False
        btnViewData.Enabled = True
        btnSaveReport.Enabled = True
        ' Clearing _processStarted lets FormClosing accept a close again; clearing _stopClicked
        ' discards a Stop click that no step handler consumed.
        _processStarted = False
        _stopClicked = False
        UpdateElapsedTime()


    End Sub

    Private Sub processManager_ProcessStart(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            CursorBusy()

            ' Stop initially follows AllowCancel; each StepStart then sets it from that step's own
            ' AllowCancel.
            btnStop.Enabled = AllowCancel
            btnClose.Enabled = False
            btnViewData.Enabled = False
            btnSaveReport.Enabled = False
            _processStarted = True
            ' Elapsed times shown by UpdateElapsedTime are measured from this moment.
            _processStartTime = DateTime.Now
            Me.Show()
            Me.BringToFront()
            Me.Activate()

        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
            ' DoEvents pumps pending window messages, so the form repaints and a Stop click is
            ' handled before control returns to the process.
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    Private Sub UpdateElapsedTime()
        Dim currentTime As DateTime = DateTime.Now
        ' The span runs from the start's date and time, so a process that passes midnight keeps
        ' counting. For example, 23:59:00 to 00:01:05 gives 00:02:05.
        Dim elapsed As TimeSpan = currentTime - _processStartTime
        ' The span's ticks are turned into a DateTime only so it can be formatted as hours,
        ' minutes and seconds.
        Dim elapsedAsTime As New DateTime(elapsed.Ticks)
        lblElapsedTime.Text = elapsedAsTime.ToString("HH:mm:ss")
    End Sub


    Private Sub processManager_StepEnd(ByVal sender As Object, ByVal e As StepEndEventArgs)
        Try
            CursorBusy()
            ' e.StepNo is used directly as the grid row index, so it must match the row that
            ' StepStart added for this step.
            Dim row As Xceed.Grid.DataRow = xgridSteps.DataRows(e.StepNo)

            ' Warnings take precedence over Success, so a step that succeeded with warnings is
            ' marked Warning.
            If e.Warnings Then
                row.Cells("img").Value = imageList16x16.Images(3)
                row.Cells("Status").Value = STATUS_WARNING
                row.EndEdit()
            Else
                If e.Success Then
                    row.Cells("img").Value = imageList16x16.Images(2)
                    row.Cells("Status").Value = STATUS_SUCCESS
                    row.EndEdit()
                Else
                    row.Cells("img").Value = imageList16x16.Images(1)
                    row.Cells("Status").Value = STATUS_ERROR
                    row.EndEdit()
                End If
            End If


            ' Scrolling failures are swallowed so they cannot skip the cancellation check below.
            Try
                row.BringIntoView()
            Catch
            End Try
            btnStop.Enabled = True

            ' CheckCancellation returns True only after the user confirms a pending Stop click,
            ' and that answer goes back to the sender through e.Cancel.
            e.Cancel = CheckCancellation()
            UpdateElapsedTime()
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub


    Private Sub processManager_StepWarning(ByVal sender As Object, ByVal e As StepWarningEventArgs)
        Try
            CursorBusy()
            Dim row As Xceed.Grid.DataRow = xgridSteps.DataRows(e.StepNo)
            With row
                .Cells("img").Value = imageList16x16.Images(3)
                ' The warning text fills both Action and the hidden Message column; the Message
                ' value is what the Messages... link later displays.
                .Cells("Action").Value = e.Warning
                .Cells("Status").Value = STATUS_WARNING
                .Cells("Message").Value = e.Warning
                .Cells("Link").Value = "Messages..."
                .EndEdit()
            End With
            ' Commits the pending edit on the binding source's current item.
            ProcessInfoBindingSource.CurrencyManager.EndCurrentEdit()

            SetCurrentRow(e.StepNo)


            e.Cancel = CheckCancellation()
            UpdateElapsedTime()
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    Private Sub processManager_StepError(ByVal sender As Object, ByVal e As StepErrorEventArgs)
        Try
            CursorBusy()
            ' Marks the whole run as failed for ProcessEnd.
            _processFailed = True
            Dim row As Xceed.Grid.DataRow = xgridSteps.DataRows(e.StepNo)
            With row
                .Cells("img").Value = imageList16x16.Images(1)
                ' An empty Action keeps the row's previous action text, such as the last progress
                ' line.
                If e.Action <> String.Empty Then
                    .Cells("Action").Value = e.Action
                End If
                .Cells("Status").Value = STATUS_ERROR
                .Cells("Message").Value = e.HelpText
                .Cells("Link").Value = "Messages..."
                .EndEdit()
            End With
            ProcessInfoBindingSource.CurrencyManager.EndCurrentEdit()
            SetCurrentRow(e.StepNo)

            e.Cancel = CheckCancellation()
            UpdateElapsedTime()
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    Private Sub processManager_StepProgress(ByVal sender As Object, ByVal e As StepProgressEventArgs)
        Try
            CursorBusy()
            With xgridSteps
                Dim row As Xceed.Grid.DataRow = .DataRows(e.StepNo)
                row.Cells("img").Value = imageList16x16.Images(0)
                ' For example, step Import at record 5 of 20 shows "Import: 5 of 20".
                row.Cells("Action").Value = String.Format("{0}: {1} of {2}", e.StepName, e.RecordNo, e.TotalRecord)
                row.EndEdit()
            End With

            e.Cancel = CheckCancellation()
            UpdateElapsedTime()
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    Private Sub processManager_StepStart(ByVal sender As Object, ByVal e As StepStartEventArgs)
        Try
            CursorBusy()
            ' The cast needs the typed ProcessInfo table that InitializeForm assigned as the data
            ' source.
            Dim table As ProgressGridDataSet.ProcessInfoDataTable = CType(ProcessInfoBindingSource.DataSource, ProgressGridDataSet.ProcessInfoDataTable)
            ' The new row carries the step name and the text "Working"; the grid row for this step
            ' is then looked up by e.StepNo.
            table.AddProcessInfoRow(e.StepName, "Working", String.Empty)
            ProcessInfoBindingSource.EndEdit()

            Dim row As Xceed.Grid.DataRow = xgridSteps.DataRows(e.StepNo)
            row.Cells("img").Value = imageList16x16.Images(0)
            row.EndEdit()
            SetCurrentRow(e.StepNo)
            ' Each step decides for itself whether Stop is available while it runs.
            btnStop.Enabled = e.AllowCancel
            UpdateElapsedTime()
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    ''' <summary>
    ''' Any failure, such as an out-of-range row number, is swallowed and leaves the selection
    ''' unchanged.
    ''' </summary>
    Private Sub SetCurrentRow(ByVal rowNo As Integer)
        Try
            With xgridSteps
                Dim row As Xceed.Grid.DataRow = .DataRows(rowNo)
                .CurrentRow = row
                .SelectedRows.Clear()
                .SelectedRows.Add(row)
                row.BringIntoView()
            End With

        Catch ex As Exception
        End Try
    End Sub

    Private Sub ProgressGrid_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    Private Sub ProgressGrid_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            CursorBusy()
            ' While a process runs, the form refuses every close attempt, including the window's
            ' close box; ConfirmOnClose is consulted only after the process has ended.
            If _processStarted Then
                e.Cancel = True
            Else
                If ConfirmOnClose Then
                    e.Cancel = Not MyMessageBox.IsConfirmed("Are you sure you wish to close this form?")
                End If

            End If


        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try

    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Try
            CursorBusy()
            ' Only sets a flag; the next step event picks it up through CheckCancellation.
            _stopClicked = True

        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try
    End Sub
#End Region

#Region "Variables"
    Private _processFailed As Boolean = False

    Private _stopClicked As Boolean = False
    ''' <summary>
    ''' Prompt shown by CheckCancellation; it defaults to a resource string and is replaced through
    ''' CancelMessage.
    ''' </summary>
    Private _confirmMessage As String = My.Resources.ProgressGridCancelMessage
    Private _processStarted As Boolean = False
    Private _allowCancel As Boolean
    Private _processStartTime As DateTime = Nothing

    ''' <summary>
    ''' These texts are written into rows and also matched by the RowFilter in ProcessEnd, so both
    ''' uses must stay identical.
    ''' </summary>
    Private Const STATUS_SUCCESS As String = "Success"
    Private Const STATUS_ERROR As String = "Error"
    Private Const STATUS_WARNING As String = "Warning"

    Private _frmDataViewer As DataViewerForm
    Private _extendedView As Boolean
    Private _confirmOnClose As Boolean = False
#End Region

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves the form without a process manager; only the overload below subscribes to events and
    ''' fills in the title and description.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal processManager As ISupportProgress)
        Me.New()
        _processManager = processManager

        AddProcessHandlers()
        InitializeForm(_processManager.GetTitle, _processManager.GetDescription)

    End Sub
#End Region

#Region "Publics"
    ''' <summary>
    ''' The grid is cleared and its columns are prepared before a fresh ProcessInfo table is bound,
    ''' so each form starts with no step rows.
    ''' </summary>
    Private Sub InitializeForm(ByVal title As String, ByVal description As String)
        Me.Text = title
        lblTitle.Text = title
        lblTitleDescription.Text = description
        lblStatus.Text = "Working..."
        picStatus.Image = imagelist32x32.Images(0)

        xgridSteps.DataRows.Clear()
        InitalizeGridControl()
        ProcessInfoBindingSource.DataSource = New ProgressGridDataSet().ProcessInfo


    End Sub


#End Region

#Region " Properties "

    Public Property ConfirmOnClose() As Boolean
        Get
            Return _confirmOnClose
        End Get
        Set(ByVal value As Boolean)
            _confirmOnClose = value
        End Set
    End Property


    Public Property AllowCancel() As Boolean
        Get
            Return _allowCancel
        End Get
        Set(ByVal value As Boolean)
            _allowCancel = value
        End Set
    End Property

    Public Property CancelMessage() As String
        Get
            Return _confirmMessage
        End Get
        Set(ByVal value As String)
            _confirmMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Created on first access and reused on every later View Data click.
    ''' </summary>
    Public ReadOnly Property DataViewer() As DataViewerForm
        Get
            If _frmDataViewer Is Nothing Then
                _frmDataViewer = New DataViewerForm
            End If

            Return _frmDataViewer
        End Get
    End Property

    ''' <summary>
    ''' True widens the form to 716 by 504 and the Action column to 480; False returns to
    ''' MinimumSize with a column width of 250.
    ''' </summary>
    Public Property ExtendedView() As Boolean
        Get
            Return _extendedView
        End Get
        Set(ByVal value As Boolean)
            _extendedView = value
            If value = True Then
                Me.Size = New Size(716, 504)
                colAction.Width = 480
            Else
                Me.Size = MinimumSize
                colAction.Width = 250
            End If
        End Set
    End Property


    ''' <summary>
    ''' ProcessStart disables and ProcessEnd enables the same button, so a value set here lasts only
    ''' until the next of those events.
    ''' </summary>
    Public Property AllowViewData() As Boolean
        Get
            Return btnViewData.Enabled
        End Get
        Set(ByVal Value As Boolean)
            btnViewData.Enabled = Value
        End Set
    End Property
#End Region

#Region " XTable "

    ''' <summary>
    ''' Message is hidden from view but kept as data, because the link dialog and the report read
    ''' it.
    ''' </summary>
    Private Sub InitalizeGridControl()
        With xgridSteps
            .HideColumn("ProcessId")
            .HideColumn("Message")

            .AddImageColumn(0).Width = 20
            Dim linkColumn As Xceed.Grid.Column = .AddColumn("Link", GetType(String), 4, 80, "Messages")

            .AttachLinkLabelColumn(linkColumn, "Messages...")

            Dim cellEditor As Xceed.Grid.Editors.CellEditorManager = linkColumn.CellEditorManager
            Dim cellViewer As Xceed.Grid.Viewers.CellViewerManager = linkColumn.CellViewerManager

            ' The link control exists only while a cell is being edited, so its click handler is
            ' attached on activation and removed on deactivation.
            AddHandler cellEditor.ActivatingControl, AddressOf link_ActivatingControl
            AddHandler cellEditor.DeactivatingControl, AddressOf link_DeactivatingControl

        End With
    End Sub


    ''' <summary>
    ''' Removing the handler here stops a reused LinkLabel from collecting several subscriptions and
    ''' opening the dialog more than once per click.
    ''' </summary>
    Private Sub link_DeactivatingControl(ByVal sender As Object, ByVal e As Xceed.Grid.Editors.CellEditorEventArgs)
        Dim link As System.Windows.Forms.LinkLabel = CType(e.Control, System.Windows.Forms.LinkLabel)
        RemoveHandler link.LinkClicked, AddressOf messageLink_Click

    End Sub


    Private Sub link_ActivatingControl(ByVal sender As Object, ByVal e As Xceed.Grid.Editors.CellEditorEventArgs)
        Dim link As System.Windows.Forms.LinkLabel = CType(e.Control, System.Windows.Forms.LinkLabel)
        AddHandler link.LinkClicked, AddressOf messageLink_Click
    End Sub

    Private Sub messageLink_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            CursorBusy()
            With New ProgressGridViewMessageForm
                ' GetCellValue is called without a row, unlike in the report loop, and reads the
                ' hidden Message value for display.
                .Message = xgridSteps.GetCellValue("Message")
                .ShowDialog()
                .Close()
                .Dispose()
            End With
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try
    End Sub


#Region " XGrid "

    ''' <summary>
    ''' The flag is cleared before asking, so a declined prompt is not repeated at the next step;
    ''' the function returns False unless the user confirms.
    ''' </summary>
    Private Function CheckCancellation() As Boolean

        If _stopClicked Then
            _stopClicked = False
            If MyMessageBox.IsConfirmed(CancelMessage) Then
                Return True
            End If

        End If
    End Function


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    Private Sub btnSaveReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveReport.Click
        Try
            CursorBusy()


            SaveFileDialog1.CheckPathExists = True
            SaveFileDialog1.DefaultExt = ".txt"
            SaveFileDialog1.Filter = "Text files(*.txt)|*.txt"
            SaveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.Title = "Save Report As"
            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                Dim reportWriter As New ProgressGridReportWriter(SaveFileDialog1.FileName)
                ' The counts come from the labels that ProcessEnd fills, and Save Report is only
                ' enabled once that handler has run.
                reportWriter.WriteHeader(Me.Text, lblTotalCount.Text, lblErrorCount.Text, lblSuccessCount.Text, lblWarningCount.Text)
                For Each row As Xceed.Grid.DataRow In xgridSteps.DataRows
                    reportWriter.WriteEntry(xgridSteps.GetCellValue("Action", row), xgridSteps.GetCellValue("Status", row), xgridSteps.GetCellValue("Message", row))
                Next
                reportWriter.Save()
                ' After saving, the report file is opened in the external application associated
                ' with its file type.
                Obtaza.CodeBase.MyApplication.StartExternalAppForFile(SaveFileDialog1.FileName)
            End If


        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try

    End Sub
#End Region
    Private Sub btnViewData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewData.Click
        Try
            CursorBusy()

            ' The data source is requested from the manager on every click, so the viewer always
            ' shows the manager's current data.
            Dim dataSource As Object = _processManager.GetDataSource()
            DataViewer.InitializeForm(dataSource)
            DataViewer.ShowDialog()

        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try
    End Sub

#End Region


End Class
End Namespace
