Namespace Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressGrid
    Inherits Obtaza.Windows.Forms.BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProgressGrid))
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblTitleDescription = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.xgridSteps = New Obtaza.Windows.Forms.XGrid.XGridControl
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow
        Me.cellColumnManagerRow1ProcessId = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1Action = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1Status = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1Message = New Xceed.Grid.ColumnManagerCell
        Me.WinPanel1 = New Xceed.Editors.WinPanel
        Me.WinPanel2 = New Xceed.Editors.WinPanel
        Me.lblElapsedTime = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.picStatus = New System.Windows.Forms.PictureBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblWarningCount = New System.Windows.Forms.Label
        Me.lblErrorCount = New System.Windows.Forms.Label
        Me.lblSuccessCount = New System.Windows.Forms.Label
        Me.lblTotalCount = New System.Windows.Forms.Label
        Me.imageList16x16 = New System.Windows.Forms.ImageList(Me.components)
        Me.imagelist32x32 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnSaveReport = New System.Windows.Forms.Button
        Me.btnViewData = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ProcessInfoBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.colProcessId = New Xceed.Grid.DataBoundColumn
        Me.celldataRowTemplate1ProcessId = New Xceed.Grid.DataCell
        Me.colAction = New Xceed.Grid.DataBoundColumn
        Me.celldataRowTemplate1Action = New Xceed.Grid.DataCell
        Me.colStatus = New Xceed.Grid.DataBoundColumn
        Me.celldataRowTemplate1Status = New Xceed.Grid.DataCell
        Me.colMessage = New Xceed.Grid.DataBoundColumn
        Me.celldataRowTemplate1Message = New Xceed.Grid.DataCell
        CType(Me.xgridSteps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WinPanel1.SuspendLayout()
        Me.WinPanel2.SuspendLayout()
        CType(Me.picStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProcessInfoBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(5, 3)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(694, 18)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "lblTitle"
        '
        'lblTitleDescription
        '
        Me.lblTitleDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitleDescription.Location = New System.Drawing.Point(14, 24)
        Me.lblTitleDescription.Name = "lblTitleDescription"
        Me.lblTitleDescription.Size = New System.Drawing.Size(684, 30)
        Me.lblTitleDescription.TabIndex = 1
        Me.lblTitleDescription.Text = "lblTitleDescription"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 131)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Details:"
        '
        'xgridSteps
        '
        Me.xgridSteps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.xgridSteps.Columns.Add(Me.colProcessId)
        Me.xgridSteps.Columns.Add(Me.colAction)
        Me.xgridSteps.Columns.Add(Me.colStatus)
        Me.xgridSteps.Columns.Add(Me.colMessage)
        Me.xgridSteps.DataRowTemplate = Me.dataRowTemplate1
        Me.xgridSteps.DataSource = Me.ProcessInfoBindingSource
        Me.xgridSteps.FixedColumnSplitter.Visible = False
        Me.xgridSteps.FixedHeaderRows.Add(Me.ColumnManagerRow1)
        Me.xgridSteps.GridLineBackColor = System.Drawing.SystemColors.ControlLight
        Me.xgridSteps.GridLineColor = System.Drawing.SystemColors.Highlight
        Me.xgridSteps.GridLineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.xgridSteps.InsertionRow = Nothing
        Me.xgridSteps.Location = New System.Drawing.Point(12, 147)
        Me.xgridSteps.Name = "xgridSteps"
        Me.xgridSteps.ReadOnly = True
        Me.xgridSteps.RowSelectorPane.Visible = False
        Me.xgridSteps.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.xgridSteps.Size = New System.Drawing.Size(684, 286)
        Me.xgridSteps.TabIndex = 2
        '
        'dataRowTemplate1
        '
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1ProcessId)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Action)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Status)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Message)
        Me.dataRowTemplate1.Height = 19
        '
        'ColumnManagerRow1
        '
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ProcessId)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Action)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Status)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Message)
        Me.ColumnManagerRow1.Height = 19
        '
        'cellColumnManagerRow1ProcessId
        '
        Me.cellColumnManagerRow1ProcessId.Initialize("ProcessId")
        '
        'cellColumnManagerRow1Action
        '
        Me.cellColumnManagerRow1Action.Initialize("Action")
        '
        'cellColumnManagerRow1Status
        '
        Me.cellColumnManagerRow1Status.Initialize("Status")
        '
        'cellColumnManagerRow1Message
        '
        Me.cellColumnManagerRow1Message.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cellColumnManagerRow1Message.Initialize("Message")
        '
        'WinPanel1
        '
        Me.WinPanel1.BackColor = System.Drawing.Color.White
        Me.WinPanel1.BorderStyle = CType(3, Xceed.Editors.EnhancedBorderStyle)
        Me.WinPanel1.Controls.Add(Me.lblTitle)
        Me.WinPanel1.Controls.Add(Me.lblTitleDescription)
        Me.WinPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.WinPanel1.Location = New System.Drawing.Point(0, 0)
        Me.WinPanel1.Name = "WinPanel1"
        Me.WinPanel1.Size = New System.Drawing.Size(708, 60)
        Me.WinPanel1.TabIndex = 3
        '
        'WinPanel2
        '
        Me.WinPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPanel2.BackColor = System.Drawing.Color.White
        Me.WinPanel2.BorderStyle = CType(2, Xceed.Editors.EnhancedBorderStyle)
        Me.WinPanel2.Controls.Add(Me.lblElapsedTime)
        Me.WinPanel2.Controls.Add(Me.Label1)
        Me.WinPanel2.Controls.Add(Me.lblStatus)
        Me.WinPanel2.Controls.Add(Me.picStatus)
        Me.WinPanel2.Controls.Add(Me.Label9)
        Me.WinPanel2.Controls.Add(Me.Label8)
        Me.WinPanel2.Controls.Add(Me.Label7)
        Me.WinPanel2.Controls.Add(Me.Label6)
        Me.WinPanel2.Controls.Add(Me.lblWarningCount)
        Me.WinPanel2.Controls.Add(Me.lblErrorCount)
        Me.WinPanel2.Controls.Add(Me.lblSuccessCount)
        Me.WinPanel2.Controls.Add(Me.lblTotalCount)
        Me.WinPanel2.Location = New System.Drawing.Point(12, 66)
        Me.WinPanel2.Name = "WinPanel2"
        Me.WinPanel2.Size = New System.Drawing.Size(683, 62)
        Me.WinPanel2.TabIndex = 4
        '
        'lblElapsedTime
        '
        Me.lblElapsedTime.AutoSize = True
        Me.lblElapsedTime.Location = New System.Drawing.Point(67, 43)
        Me.lblElapsedTime.Name = "lblElapsedTime"
        Me.lblElapsedTime.Size = New System.Drawing.Size(49, 13)
        Me.lblElapsedTime.TabIndex = 12
        Me.lblElapsedTime.Text = "00:00:00"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Elapsed time:"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(41, 11)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(63, 15)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "lblStatus"
        '
        'picStatus
        '
        Me.picStatus.Location = New System.Drawing.Point(4, 3)
        Me.picStatus.Name = "picStatus"
        Me.picStatus.Size = New System.Drawing.Size(37, 34)
        Me.picStatus.TabIndex = 0
        Me.picStatus.TabStop = False
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(595, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Warning"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(595, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Error"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(471, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Success"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(471, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Total"
        '
        'lblWarningCount
        '
        Me.lblWarningCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWarningCount.Location = New System.Drawing.Point(556, 22)
        Me.lblWarningCount.Name = "lblWarningCount"
        Me.lblWarningCount.Size = New System.Drawing.Size(33, 13)
        Me.lblWarningCount.TabIndex = 6
        Me.lblWarningCount.Text = "0"
        Me.lblWarningCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblErrorCount
        '
        Me.lblErrorCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblErrorCount.Location = New System.Drawing.Point(556, 7)
        Me.lblErrorCount.Name = "lblErrorCount"
        Me.lblErrorCount.Size = New System.Drawing.Size(33, 13)
        Me.lblErrorCount.TabIndex = 5
        Me.lblErrorCount.Text = "0"
        Me.lblErrorCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSuccessCount
        '
        Me.lblSuccessCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSuccessCount.Location = New System.Drawing.Point(432, 21)
        Me.lblSuccessCount.Name = "lblSuccessCount"
        Me.lblSuccessCount.Size = New System.Drawing.Size(33, 13)
        Me.lblSuccessCount.TabIndex = 4
        Me.lblSuccessCount.Text = "0"
        Me.lblSuccessCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalCount
        '
        Me.lblTotalCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalCount.Location = New System.Drawing.Point(432, 5)
        Me.lblTotalCount.Name = "lblTotalCount"
        Me.lblTotalCount.Size = New System.Drawing.Size(33, 13)
        Me.lblTotalCount.TabIndex = 3
        Me.lblTotalCount.Text = "0"
        Me.lblTotalCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imageList16x16
        '
        Me.imageList16x16.ImageStream = CType(resources.GetObject("imageList16x16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList16x16.TransparentColor = System.Drawing.Color.Transparent
        Me.imageList16x16.Images.SetKeyName(0, "greenplay.ico")
        Me.imageList16x16.Images.SetKeyName(1, "redcancel.ico")
        Me.imageList16x16.Images.SetKeyName(2, "greencheck.ico")
        Me.imageList16x16.Images.SetKeyName(3, "warning.ico")
        '
        'imagelist32x32
        '
        Me.imagelist32x32.ImageStream = CType(resources.GetObject("imagelist32x32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imagelist32x32.TransparentColor = System.Drawing.Color.Transparent
        Me.imagelist32x32.Images.SetKeyName(0, "")
        Me.imagelist32x32.Images.SetKeyName(1, "")
        Me.imagelist32x32.Images.SetKeyName(2, "")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(623, 440)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStop.Enabled = False
        Me.btnStop.Location = New System.Drawing.Point(12, 440)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(75, 23)
        Me.btnStop.TabIndex = 7
        Me.btnStop.Text = "Stop"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnSaveReport
        '
        Me.btnSaveReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveReport.Enabled = False
        Me.btnSaveReport.Location = New System.Drawing.Point(174, 440)
        Me.btnSaveReport.Name = "btnSaveReport"
        Me.btnSaveReport.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveReport.TabIndex = 8
        Me.btnSaveReport.Text = "Save Report"
        Me.btnSaveReport.UseVisualStyleBackColor = True
        '
        'btnViewData
        '
        Me.btnViewData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnViewData.Enabled = False
        Me.btnViewData.Location = New System.Drawing.Point(93, 440)
        Me.btnViewData.Name = "btnViewData"
        Me.btnViewData.Size = New System.Drawing.Size(75, 23)
        Me.btnViewData.TabIndex = 9
        Me.btnViewData.Text = "View Data"
        Me.btnViewData.UseVisualStyleBackColor = True
        '
        'ProcessInfoBindingSource
        '
        Me.ProcessInfoBindingSource.DataSource = GetType(Obtaza.Windows.Forms.ProgressGridDataSet.ProcessInfoDataTable)
        '
        'colProcessId
        '
        Me.colProcessId.Title = "ProcessId"
        Me.colProcessId.VisibleIndex = 0
        Me.colProcessId.Initialize("ProcessId")
        '
        'celldataRowTemplate1ProcessId
        '
        Me.celldataRowTemplate1ProcessId.Initialize("ProcessId")
        '
        'colAction
        '
        Me.colAction.Title = "Action"
        Me.colAction.VisibleIndex = 1
        Me.colAction.Initialize("Action")
        '
        'celldataRowTemplate1Action
        '
        Me.celldataRowTemplate1Action.Initialize("Action")
        '
        'colStatus
        '
        Me.colStatus.Title = "Status"
        Me.colStatus.VisibleIndex = 2
        Me.colStatus.Initialize("Status")
        '
        'celldataRowTemplate1Status
        '
        Me.celldataRowTemplate1Status.Initialize("Status")
        '
        'colMessage
        '
        Me.colMessage.Title = "Message"
        Me.colMessage.VisibleIndex = 3
        Me.colMessage.Initialize("Message")
        '
        'celldataRowTemplate1Message
        '
        Me.celldataRowTemplate1Message.Initialize("Message")
        '
        'ProgressGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(708, 470)
        Me.Controls.Add(Me.btnViewData)
        Me.Controls.Add(Me.btnSaveReport)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.WinPanel2)
        Me.Controls.Add(Me.WinPanel1)
        Me.Controls.Add(Me.xgridSteps)
        Me.Controls.Add(Me.Label3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(492, 452)
        Me.Name = "ProgressGrid"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Progress Grid"
        CType(Me.xgridSteps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WinPanel1.ResumeLayout(False)
        Me.WinPanel2.ResumeLayout(False)
        Me.WinPanel2.PerformLayout()
        CType(Me.picStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProcessInfoBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitleDescription As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents xgridSteps As Obtaza.Windows.Forms.XGrid.XGridControl
    Friend WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Friend WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow
    Friend WithEvents WinPanel1 As Xceed.Editors.WinPanel
    Friend WithEvents WinPanel2 As Xceed.Editors.WinPanel
    Friend WithEvents picStatus As System.Windows.Forms.PictureBox
    Friend WithEvents imageList16x16 As System.Windows.Forms.ImageList
    Friend WithEvents imagelist32x32 As System.Windows.Forms.ImageList
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblWarningCount As System.Windows.Forms.Label
    Friend WithEvents lblErrorCount As System.Windows.Forms.Label
    Friend WithEvents lblSuccessCount As System.Windows.Forms.Label
    Friend WithEvents lblTotalCount As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ProcessInfoBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents cellColumnManagerRow1ProcessId As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Action As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Status As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Message As Xceed.Grid.ColumnManagerCell
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnSaveReport As System.Windows.Forms.Button
    Friend WithEvents btnViewData As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblElapsedTime As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents colProcessId As Xceed.Grid.DataBoundColumn
    Friend WithEvents colAction As Xceed.Grid.DataBoundColumn
    Friend WithEvents colStatus As Xceed.Grid.DataBoundColumn
    Friend WithEvents colMessage As Xceed.Grid.DataBoundColumn
    Friend WithEvents celldataRowTemplate1ProcessId As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Action As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Status As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Message As Xceed.Grid.DataCell
End Class
End Namespace
