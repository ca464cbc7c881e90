Namespace Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DefaultPathsUserControl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DefaultPathsUserControl))
        Me.panelImport = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtImportPath = New System.Windows.Forms.TextBox
        Me.btnImportPath = New Obtaza.Windows.Forms.BrowseButton
        Me.panelExport = New System.Windows.Forms.Panel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtExportPath = New System.Windows.Forms.TextBox
        Me.btnExportPath = New Obtaza.Windows.Forms.BrowseButton
        Me.panelArchive = New System.Windows.Forms.Panel
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txtArchivePath = New System.Windows.Forms.TextBox
        Me.btnArchivePath = New Obtaza.Windows.Forms.BrowseButton
        Me.panelReports = New System.Windows.Forms.Panel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtReportPath = New System.Windows.Forms.TextBox
        Me.btnReportPath = New Obtaza.Windows.Forms.BrowseButton
        Me.panelLog = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtLogPath = New System.Windows.Forms.TextBox
        Me.btnLogPath = New Obtaza.Windows.Forms.BrowseButton
        Me.panelError = New System.Windows.Forms.Panel
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.txtErrorPath = New System.Windows.Forms.TextBox
        Me.btnErrorPath = New Obtaza.Windows.Forms.BrowseButton
        Me.panelOutput = New System.Windows.Forms.Panel
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtOuputPath = New System.Windows.Forms.TextBox
        Me.btnOutputPath = New Obtaza.Windows.Forms.BrowseButton
        Me.panelButtons = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.panelImport.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.panelExport.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.panelArchive.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.panelReports.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.panelLog.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.panelError.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.panelOutput.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.panelButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelImport
        '
        Me.panelImport.Controls.Add(Me.GroupBox1)
        Me.panelImport.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelImport.Location = New System.Drawing.Point(0, 0)
        Me.panelImport.Name = "panelImport"
        Me.panelImport.Padding = New System.Windows.Forms.Padding(5)
        Me.panelImport.Size = New System.Drawing.Size(651, 57)
        Me.panelImport.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtImportPath)
        Me.GroupBox1.Controls.Add(Me.btnImportPath)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(641, 47)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Import Folder"
        '
        'txtImportPath
        '
        Me.txtImportPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImportPath.Location = New System.Drawing.Point(6, 19)
        Me.txtImportPath.Name = "txtImportPath"
        Me.txtImportPath.Size = New System.Drawing.Size(596, 20)
        Me.txtImportPath.TabIndex = 0
        '
        'btnImportPath
        '
        Me.btnImportPath.AllowMultiSelect = False
        Me.btnImportPath.ApplyToBuddyControl = True
        Me.btnImportPath.AttachToBuddy = True
        Me.btnImportPath.BrowseType = Obtaza.Windows.Forms.BrowseTypeEnum.Folder
        Me.btnImportPath.BuddyControl = Me.txtImportPath
        Me.btnImportPath.CustomFilter = ""
        Me.btnImportPath.DialogTitle = ""
        Me.btnImportPath.FilterType = Obtaza.Windows.Forms.FilterTypeEnum.AllFiles
        Me.btnImportPath.Image = CType(resources.GetObject("btnImportPath.Image"), System.Drawing.Image)
        Me.btnImportPath.InitialColor = System.Drawing.SystemColors.Window
        Me.btnImportPath.InitialFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportPath.InitialPath = ""
        Me.btnImportPath.InitialValue = Obtaza.Windows.Forms.InitialValueEnum.FromBuddyControl
        Me.btnImportPath.Location = New System.Drawing.Point(605, 17)
        Me.btnImportPath.MinimumSize = New System.Drawing.Size(24, 24)
        Me.btnImportPath.Name = "btnImportPath"
        Me.btnImportPath.Position = Obtaza.Windows.Forms.PositionEnum.Right
        Me.btnImportPath.RaiseClickEventOnCancel = False
        Me.btnImportPath.Size = New System.Drawing.Size(27, 24)
        Me.btnImportPath.TabIndex = 1
        Me.btnImportPath.UseVisualStyleBackColor = True
        Me.btnImportPath.VisualStyle = Obtaza.Windows.Forms.VisualStyleEnum.IconOnly
        '
        'panelExport
        '
        Me.panelExport.Controls.Add(Me.GroupBox2)
        Me.panelExport.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelExport.Location = New System.Drawing.Point(0, 57)
        Me.panelExport.Name = "panelExport"
        Me.panelExport.Padding = New System.Windows.Forms.Padding(5)
        Me.panelExport.Size = New System.Drawing.Size(651, 58)
        Me.panelExport.TabIndex = 11
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtExportPath)
        Me.GroupBox2.Controls.Add(Me.btnExportPath)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(641, 48)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Export Folder"
        '
        'txtExportPath
        '
        Me.txtExportPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExportPath.Location = New System.Drawing.Point(6, 19)
        Me.txtExportPath.Name = "txtExportPath"
        Me.txtExportPath.Size = New System.Drawing.Size(596, 20)
        Me.txtExportPath.TabIndex = 0
        '
        'btnExportPath
        '
        Me.btnExportPath.AllowMultiSelect = False
        Me.btnExportPath.ApplyToBuddyControl = True
        Me.btnExportPath.AttachToBuddy = True
        Me.btnExportPath.BrowseType = Obtaza.Windows.Forms.BrowseTypeEnum.Folder
        Me.btnExportPath.BuddyControl = Me.txtExportPath
        Me.btnExportPath.CustomFilter = ""
        Me.btnExportPath.DialogTitle = ""
        Me.btnExportPath.FilterType = Obtaza.Windows.Forms.FilterTypeEnum.AllFiles
        Me.btnExportPath.Image = CType(resources.GetObject("btnExportPath.Image"), System.Drawing.Image)
        Me.btnExportPath.InitialColor = System.Drawing.SystemColors.Window
        Me.btnExportPath.InitialFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportPath.InitialPath = ""
        Me.btnExportPath.InitialValue = Obtaza.Windows.Forms.InitialValueEnum.FromBuddyControl
        Me.btnExportPath.Location = New System.Drawing.Point(605, 17)
        Me.btnExportPath.MinimumSize = New System.Drawing.Size(24, 24)
        Me.btnExportPath.Name = "btnExportPath"
        Me.btnExportPath.Position = Obtaza.Windows.Forms.PositionEnum.Right
        Me.btnExportPath.RaiseClickEventOnCancel = False
        Me.btnExportPath.Size = New System.Drawing.Size(27, 24)
        Me.btnExportPath.TabIndex = 1
        Me.btnExportPath.UseVisualStyleBackColor = True
        Me.btnExportPath.VisualStyle = Obtaza.Windows.Forms.VisualStyleEnum.IconOnly
        '
        'panelArchive
        '
        Me.panelArchive.Controls.Add(Me.GroupBox6)
        Me.panelArchive.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelArchive.Location = New System.Drawing.Point(0, 115)
        Me.panelArchive.Name = "panelArchive"
        Me.panelArchive.Padding = New System.Windows.Forms.Padding(5)
        Me.panelArchive.Size = New System.Drawing.Size(651, 57)
        Me.panelArchive.TabIndex = 12
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtArchivePath)
        Me.GroupBox6.Controls.Add(Me.btnArchivePath)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox6.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(641, 47)
        Me.GroupBox6.TabIndex = 7
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Archive Folder"
        '
        'txtArchivePath
        '
        Me.txtArchivePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArchivePath.Location = New System.Drawing.Point(6, 19)
        Me.txtArchivePath.Name = "txtArchivePath"
        Me.txtArchivePath.Size = New System.Drawing.Size(596, 20)
        Me.txtArchivePath.TabIndex = 0
        '
        'btnArchivePath
        '
        Me.btnArchivePath.AllowMultiSelect = False
        Me.btnArchivePath.ApplyToBuddyControl = True
        Me.btnArchivePath.AttachToBuddy = True
        Me.btnArchivePath.BrowseType = Obtaza.Windows.Forms.BrowseTypeEnum.Folder
        Me.btnArchivePath.BuddyControl = Me.txtArchivePath
        Me.btnArchivePath.CustomFilter = ""
        Me.btnArchivePath.DialogTitle = ""
        Me.btnArchivePath.FilterType = Obtaza.Windows.Forms.FilterTypeEnum.AllFiles
        Me.btnArchivePath.Image = CType(resources.GetObject("btnArchivePath.Image"), System.Drawing.Image)
        Me.btnArchivePath.InitialColor = System.Drawing.SystemColors.Window
        Me.btnArchivePath.InitialFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArchivePath.InitialPath = ""
        Me.btnArchivePath.InitialValue = Obtaza.Windows.Forms.InitialValueEnum.FromBuddyControl
        Me.btnArchivePath.Location = New System.Drawing.Point(605, 17)
        Me.btnArchivePath.MinimumSize = New System.Drawing.Size(24, 24)
        Me.btnArchivePath.Name = "btnArchivePath"
        Me.btnArchivePath.Position = Obtaza.Windows.Forms.PositionEnum.Right
        Me.btnArchivePath.RaiseClickEventOnCancel = False
        Me.btnArchivePath.Size = New System.Drawing.Size(27, 24)
        Me.btnArchivePath.TabIndex = 1
        Me.btnArchivePath.UseVisualStyleBackColor = True
        Me.btnArchivePath.VisualStyle = Obtaza.Windows.Forms.VisualStyleEnum.IconOnly
        '
        'panelReports
        '
        Me.panelReports.Controls.Add(Me.GroupBox4)
        Me.panelReports.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelReports.Location = New System.Drawing.Point(0, 172)
        Me.panelReports.Name = "panelReports"
        Me.panelReports.Padding = New System.Windows.Forms.Padding(5)
        Me.panelReports.Size = New System.Drawing.Size(651, 58)
        Me.panelReports.TabIndex = 13
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtReportPath)
        Me.GroupBox4.Controls.Add(Me.btnReportPath)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(641, 48)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Reports Folder"
        '
        'txtReportPath
        '
        Me.txtReportPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReportPath.Location = New System.Drawing.Point(6, 19)
        Me.txtReportPath.Name = "txtReportPath"
        Me.txtReportPath.Size = New System.Drawing.Size(596, 20)
        Me.txtReportPath.TabIndex = 0
        '
        'btnReportPath
        '
        Me.btnReportPath.AllowMultiSelect = False
        Me.btnReportPath.ApplyToBuddyControl = True
        Me.btnReportPath.AttachToBuddy = True
        Me.btnReportPath.BrowseType = Obtaza.Windows.Forms.BrowseTypeEnum.Folder
        Me.btnReportPath.BuddyControl = Me.txtReportPath
        Me.btnReportPath.CustomFilter = ""
        Me.btnReportPath.DialogTitle = ""
        Me.btnReportPath.FilterType = Obtaza.Windows.Forms.FilterTypeEnum.AllFiles
        Me.btnReportPath.Image = CType(resources.GetObject("btnReportPath.Image"), System.Drawing.Image)
        Me.btnReportPath.InitialColor = System.Drawing.SystemColors.Window
        Me.btnReportPath.InitialFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReportPath.InitialPath = ""
        Me.btnReportPath.InitialValue = Obtaza.Windows.Forms.InitialValueEnum.FromBuddyControl
        Me.btnReportPath.Location = New System.Drawing.Point(605, 17)
        Me.btnReportPath.MinimumSize = New System.Drawing.Size(24, 24)
        Me.btnReportPath.Name = "btnReportPath"
        Me.btnReportPath.Position = Obtaza.Windows.Forms.PositionEnum.Right
        Me.btnReportPath.RaiseClickEventOnCancel = False
        Me.btnReportPath.Size = New System.Drawing.Size(27, 24)
        Me.btnReportPath.TabIndex = 1
        Me.btnReportPath.UseVisualStyleBackColor = True
        Me.btnReportPath.VisualStyle = Obtaza.Windows.Forms.VisualStyleEnum.IconOnly
        '
        'panelLog
        '
        Me.panelLog.Controls.Add(Me.GroupBox3)
        Me.panelLog.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelLog.Location = New System.Drawing.Point(0, 230)
        Me.panelLog.Name = "panelLog"
        Me.panelLog.Padding = New System.Windows.Forms.Padding(5)
        Me.panelLog.Size = New System.Drawing.Size(651, 58)
        Me.panelLog.TabIndex = 14
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtLogPath)
        Me.GroupBox3.Controls.Add(Me.btnLogPath)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(641, 48)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Log Folder"
        '
        'txtLogPath
        '
        Me.txtLogPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLogPath.Location = New System.Drawing.Point(6, 19)
        Me.txtLogPath.Name = "txtLogPath"
        Me.txtLogPath.Size = New System.Drawing.Size(596, 20)
        Me.txtLogPath.TabIndex = 0
        '
        'btnLogPath
        '
        Me.btnLogPath.AllowMultiSelect = False
        Me.btnLogPath.ApplyToBuddyControl = True
        Me.btnLogPath.AttachToBuddy = True
        Me.btnLogPath.BrowseType = Obtaza.Windows.Forms.BrowseTypeEnum.Folder
        Me.btnLogPath.BuddyControl = Me.txtLogPath
        Me.btnLogPath.CustomFilter = ""
        Me.btnLogPath.DialogTitle = ""
        Me.btnLogPath.FilterType = Obtaza.Windows.Forms.FilterTypeEnum.AllFiles
        Me.btnLogPath.Image = CType(resources.GetObject("btnLogPath.Image"), System.Drawing.Image)
        Me.btnLogPath.InitialColor = System.Drawing.SystemColors.Window
        Me.btnLogPath.InitialFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLogPath.InitialPath = ""
        Me.btnLogPath.InitialValue = Obtaza.Windows.Forms.InitialValueEnum.FromBuddyControl
        Me.btnLogPath.Location = New System.Drawing.Point(605, 17)
        Me.btnLogPath.MinimumSize = New System.Drawing.Size(24, 24)
        Me.btnLogPath.Name = "btnLogPath"
        Me.btnLogPath.Position = Obtaza.Windows.Forms.PositionEnum.Right
        Me.btnLogPath.RaiseClickEventOnCancel = False
        Me.btnLogPath.Size = New System.Drawing.Size(27, 24)
        Me.btnLogPath.TabIndex = 1
        Me.btnLogPath.UseVisualStyleBackColor = True
        Me.btnLogPath.VisualStyle = Obtaza.Windows.Forms.VisualStyleEnum.IconOnly
        '
        'panelError
        '
        Me.panelError.Controls.Add(Me.GroupBox7)
        Me.panelError.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelError.Location = New System.Drawing.Point(0, 288)
        Me.panelError.Name = "panelError"
        Me.panelError.Padding = New System.Windows.Forms.Padding(5)
        Me.panelError.Size = New System.Drawing.Size(651, 58)
        Me.panelError.TabIndex = 15
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtErrorPath)
        Me.GroupBox7.Controls.Add(Me.btnErrorPath)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox7.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(641, 48)
        Me.GroupBox7.TabIndex = 8
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Error Folder"
        '
        'txtErrorPath
        '
        Me.txtErrorPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtErrorPath.Location = New System.Drawing.Point(6, 19)
        Me.txtErrorPath.Name = "txtErrorPath"
        Me.txtErrorPath.Size = New System.Drawing.Size(596, 20)
        Me.txtErrorPath.TabIndex = 0
        '
        'btnErrorPath
        '
        Me.btnErrorPath.AllowMultiSelect = False
        Me.btnErrorPath.ApplyToBuddyControl = True
        Me.btnErrorPath.AttachToBuddy = True
        Me.btnErrorPath.BrowseType = Obtaza.Windows.Forms.BrowseTypeEnum.Folder
        Me.btnErrorPath.BuddyControl = Me.txtErrorPath
        Me.btnErrorPath.CustomFilter = ""
        Me.btnErrorPath.DialogTitle = ""
        Me.btnErrorPath.FilterType = Obtaza.Windows.Forms.FilterTypeEnum.AllFiles
        Me.btnErrorPath.Image = CType(resources.GetObject("btnErrorPath.Image"), System.Drawing.Image)
        Me.btnErrorPath.InitialColor = System.Drawing.SystemColors.Window
        Me.btnErrorPath.InitialFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnErrorPath.InitialPath = ""
        Me.btnErrorPath.InitialValue = Obtaza.Windows.Forms.InitialValueEnum.FromBuddyControl
        Me.btnErrorPath.Location = New System.Drawing.Point(605, 17)
        Me.btnErrorPath.MinimumSize = New System.Drawing.Size(24, 24)
        Me.btnErrorPath.Name = "btnErrorPath"
        Me.btnErrorPath.Position = Obtaza.Windows.Forms.PositionEnum.Right
        Me.btnErrorPath.RaiseClickEventOnCancel = False
        Me.btnErrorPath.Size = New System.Drawing.Size(27, 24)
        Me.btnErrorPath.TabIndex = 1
        Me.btnErrorPath.UseVisualStyleBackColor = True
        Me.btnErrorPath.VisualStyle = Obtaza.Windows.Forms.VisualStyleEnum.IconOnly
        '
        'panelOutput
        '
        Me.panelOutput.Controls.Add(Me.GroupBox5)
        Me.panelOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelOutput.Location = New System.Drawing.Point(0, 346)
        Me.panelOutput.Name = "panelOutput"
        Me.panelOutput.Padding = New System.Windows.Forms.Padding(5)
        Me.panelOutput.Size = New System.Drawing.Size(651, 57)
        Me.panelOutput.TabIndex = 16
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtOuputPath)
        Me.GroupBox5.Controls.Add(Me.btnOutputPath)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(641, 47)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Ouput Folder"
        '
        'txtOuputPath
        '
        Me.txtOuputPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOuputPath.Location = New System.Drawing.Point(6, 19)
        Me.txtOuputPath.Name = "txtOuputPath"
        Me.txtOuputPath.Size = New System.Drawing.Size(596, 20)
        Me.txtOuputPath.TabIndex = 0
        '
        'btnOutputPath
        '
        Me.btnOutputPath.AllowMultiSelect = False
        Me.btnOutputPath.ApplyToBuddyControl = True
        Me.btnOutputPath.AttachToBuddy = True
        Me.btnOutputPath.BrowseType = Obtaza.Windows.Forms.BrowseTypeEnum.Folder
        Me.btnOutputPath.BuddyControl = Me.txtOuputPath
        Me.btnOutputPath.CustomFilter = ""
        Me.btnOutputPath.DialogTitle = ""
        Me.btnOutputPath.FilterType = Obtaza.Windows.Forms.FilterTypeEnum.AllFiles
        Me.btnOutputPath.Image = CType(resources.GetObject("btnOutputPath.Image"), System.Drawing.Image)
        Me.btnOutputPath.InitialColor = System.Drawing.SystemColors.Window
        Me.btnOutputPath.InitialFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOutputPath.InitialPath = ""
        Me.btnOutputPath.InitialValue = Obtaza.Windows.Forms.InitialValueEnum.FromBuddyControl
        Me.btnOutputPath.Location = New System.Drawing.Point(605, 17)
        Me.btnOutputPath.MinimumSize = New System.Drawing.Size(24, 24)
        Me.btnOutputPath.Name = "btnOutputPath"
        Me.btnOutputPath.Position = Obtaza.Windows.Forms.PositionEnum.Right
        Me.btnOutputPath.RaiseClickEventOnCancel = False
        Me.btnOutputPath.Size = New System.Drawing.Size(27, 24)
        Me.btnOutputPath.TabIndex = 1
        Me.btnOutputPath.UseVisualStyleBackColor = True
        Me.btnOutputPath.VisualStyle = Obtaza.Windows.Forms.VisualStyleEnum.IconOnly
        '
        'panelButtons
        '
        Me.panelButtons.Controls.Add(Me.btnCancel)
        Me.panelButtons.Controls.Add(Me.btnSave)
        Me.panelButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelButtons.Location = New System.Drawing.Point(0, 403)
        Me.panelButtons.Name = "panelButtons"
        Me.panelButtons.Size = New System.Drawing.Size(651, 39)
        Me.panelButtons.TabIndex = 17
        Me.panelButtons.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(571, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(11, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'DefaultPathsUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panelOutput)
        Me.Controls.Add(Me.panelButtons)
        Me.Controls.Add(Me.panelError)
        Me.Controls.Add(Me.panelLog)
        Me.Controls.Add(Me.panelReports)
        Me.Controls.Add(Me.panelArchive)
        Me.Controls.Add(Me.panelExport)
        Me.Controls.Add(Me.panelImport)
        Me.Name = "DefaultPathsUserControl"
        Me.Size = New System.Drawing.Size(651, 442)
        Me.panelImport.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.panelExport.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.panelArchive.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.panelReports.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.panelLog.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.panelError.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.panelOutput.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.panelButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelImport As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtImportPath As System.Windows.Forms.TextBox
    Friend WithEvents btnImportPath As Obtaza.Windows.Forms.BrowseButton
    Friend WithEvents panelExport As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtExportPath As System.Windows.Forms.TextBox
    Friend WithEvents btnExportPath As Obtaza.Windows.Forms.BrowseButton
    Friend WithEvents panelArchive As System.Windows.Forms.Panel
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtArchivePath As System.Windows.Forms.TextBox
    Friend WithEvents btnArchivePath As Obtaza.Windows.Forms.BrowseButton
    Friend WithEvents panelReports As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtReportPath As System.Windows.Forms.TextBox
    Friend WithEvents btnReportPath As Obtaza.Windows.Forms.BrowseButton
    Friend WithEvents panelLog As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtLogPath As System.Windows.Forms.TextBox
    Friend WithEvents btnLogPath As Obtaza.Windows.Forms.BrowseButton
    Friend WithEvents panelError As System.Windows.Forms.Panel
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents txtErrorPath As System.Windows.Forms.TextBox
    Friend WithEvents btnErrorPath As Obtaza.Windows.Forms.BrowseButton
    Friend WithEvents panelOutput As System.Windows.Forms.Panel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOuputPath As System.Windows.Forms.TextBox
    Friend WithEvents btnOutputPath As Obtaza.Windows.Forms.BrowseButton
    Friend WithEvents panelButtons As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button

End Class
End Namespace
