Imports Obtaza
Namespace Global.IXREREX
Partial Class MainForm
    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer = Nothing

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (Not components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.toolConnect = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolNewQuery = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolExecute = New System.Windows.Forms.ToolStripButton()
        Me.toolSaveAll = New System.Windows.Forms.ToolStripButton()
        Me.toolSave = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolOpenFile = New System.Windows.Forms.ToolStripButton()
        Me.statusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.splitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dbObjectTreeView1 = New IXREREX.Controls.DBObjectTreeView()
        Me.contextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.copyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowAllRecords = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectTop1000 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectTop1000Current = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectTop1000New = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuScriptSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScriptSelectCurrent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScriptSelectNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.scriptInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.scriptInsertCurrent = New System.Windows.Forms.ToolStripMenuItem()
        Me.scriptInsertNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.scriptUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.scriptUpdateCurrent = New System.Windows.Forms.ToolStripMenuItem()
        Me.scriptUpdateNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.queryTabControl1 = New IXREREX.Controls.QueryTabControl()
        Me.toolStrip1.SuspendLayout()
        Me.splitContainer1.Panel1.SuspendLayout()
        Me.splitContainer1.Panel2.SuspendLayout()
        Me.splitContainer1.SuspendLayout()
        Me.contextMenuStrip1.SuspendLayout()
        CType(Me.queryTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolStrip1
        '
        Me.toolStrip1.AutoSize = False
        Me.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolConnect, Me.toolStripSeparator1, Me.toolNewQuery, Me.toolStripSeparator2, Me.toolExecute, Me.toolSaveAll, Me.toolSave, Me.toolStripSeparator3, Me.toolOpenFile})
        Me.toolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.Padding = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.toolStrip1.Size = New System.Drawing.Size(1118, 42)
        Me.toolStrip1.TabIndex = 0
        Me.toolStrip1.Text = "toolStrip1"
        '
        'toolConnect
        '
        Me.toolConnect.Image = Global.IXREREX.Properties.Resources.Connect
        Me.toolConnect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolConnect.Name = "toolConnect"
        Me.toolConnect.Size = New System.Drawing.Size(88, 37)
        Me.toolConnect.Text = "Connect"
        AddHandler Me.toolConnect.Click, AddressOf Me.toolConnect_Click
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        '
        'toolNewQuery
        '
        Me.toolNewQuery.Image = Global.IXREREX.Properties.Resources.NewQuery
        Me.toolNewQuery.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolNewQuery.Name = "toolNewQuery"
        Me.toolNewQuery.Size = New System.Drawing.Size(102, 37)
        Me.toolNewQuery.Text = "New Query"
        AddHandler Me.toolNewQuery.Click, AddressOf Me.toolNewQuery_Click
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(6, 40)
        '
        'toolExecute
        '
        Me.toolExecute.Image = Global.IXREREX.Properties.Resources.ExlaRed
        Me.toolExecute.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolExecute.Name = "toolExecute"
        Me.toolExecute.Size = New System.Drawing.Size(83, 37)
        Me.toolExecute.Text = "Execute"
        AddHandler Me.toolExecute.Click, AddressOf Me.toolExecute_Click
        '
        'toolSaveAll
        '
        Me.toolSaveAll.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolSaveAll.Image = Global.IXREREX.Properties.Resources.SaveAll
        Me.toolSaveAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolSaveAll.Name = "toolSaveAll"
        Me.toolSaveAll.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.toolSaveAll.Size = New System.Drawing.Size(84, 37)
        Me.toolSaveAll.Text = "Save All"
        AddHandler Me.toolSaveAll.Click, AddressOf Me.toolSaveAll_Click
        '
        'toolSave
        '
        Me.toolSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolSave.Image = Global.IXREREX.Properties.Resources.Save
        Me.toolSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolSave.Name = "toolSave"
        Me.toolSave.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.toolSave.Size = New System.Drawing.Size(67, 37)
        Me.toolSave.Text = "Save"
        AddHandler Me.toolSave.Click, AddressOf Me.toolSave_Click
        '
        'toolStripSeparator3
        '
        Me.toolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolStripSeparator3.Name = "toolStripSeparator3"
        Me.toolStripSeparator3.Size = New System.Drawing.Size(6, 40)
        '
        'toolOpenFile
        '
        Me.toolOpenFile.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolOpenFile.Image = Global.IXREREX.Properties.Resources.Open
        Me.toolOpenFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolOpenFile.Name = "toolOpenFile"
        Me.toolOpenFile.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.toolOpenFile.Size = New System.Drawing.Size(93, 37)
        Me.toolOpenFile.Text = "Open File"
        AddHandler Me.toolOpenFile.Click, AddressOf Me.toolOpenFile_Click
        '
        'statusStrip1
        '
        Me.statusStrip1.Location = New System.Drawing.Point(0, 635)
        Me.statusStrip1.Name = "statusStrip1"
        Me.statusStrip1.Size = New System.Drawing.Size(1118, 22)
        Me.statusStrip1.TabIndex = 1
        Me.statusStrip1.Text = "statusStrip1"
        '
        'splitContainer1
        '
        Me.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainer1.Location = New System.Drawing.Point(0, 42)
        Me.splitContainer1.Name = "splitContainer1"
        '
        'splitContainer1.Panel1
        '
        Me.splitContainer1.Panel1.Controls.Add(Me.dbObjectTreeView1)
        '
        'splitContainer1.Panel2
        '
        Me.splitContainer1.Panel2.Controls.Add(Me.queryTabControl1)
        Me.splitContainer1.Size = New System.Drawing.Size(1118, 593)
        Me.splitContainer1.SplitterDistance = 165
        Me.splitContainer1.TabIndex = 2
        '
        'dbObjectTreeView1
        '
        Me.dbObjectTreeView1.ContextMenuStrip = Me.contextMenuStrip1
        Me.dbObjectTreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dbObjectTreeView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dbObjectTreeView1.HideSelection = False
        Me.dbObjectTreeView1.ImageIndex = 0
        Me.dbObjectTreeView1.ImageList = Me.imageList1
        Me.dbObjectTreeView1.Location = New System.Drawing.Point(0, 0)
        Me.dbObjectTreeView1.Name = "dbObjectTreeView1"
        Me.dbObjectTreeView1.SelectedImageIndex = 0
        Me.dbObjectTreeView1.Size = New System.Drawing.Size(165, 593)
        Me.dbObjectTreeView1.TabIndex = 0
        '
        'contextMenuStrip1
        '
        Me.contextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.copyToolStripMenuItem, Me.toolStripSeparator4, Me.mnuShowAllRecords, Me.mnuSelectTop1000, Me.toolStripSeparator5, Me.mnuScriptSelect, Me.scriptInsert, Me.scriptUpdate})
        Me.contextMenuStrip1.Name = "contextMenuStrip1"
        Me.contextMenuStrip1.Size = New System.Drawing.Size(199, 170)
        '
        'copyToolStripMenuItem
        '
        Me.copyToolStripMenuItem.Name = "copyToolStripMenuItem"
        Me.copyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.copyToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.copyToolStripMenuItem.Text = "Copy"
        AddHandler Me.copyToolStripMenuItem.Click, AddressOf Me.copyToolStripMenuItem_Click
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(195, 6)
        '
        'mnuShowAllRecords
        '
        Me.mnuShowAllRecords.Name = "mnuShowAllRecords"
        Me.mnuShowAllRecords.Size = New System.Drawing.Size(198, 22)
        Me.mnuShowAllRecords.Text = "Show all Records"
        AddHandler Me.mnuShowAllRecords.Click, AddressOf Me.mnuShowAllRecords_Click
        '
        'mnuSelectTop1000
        '
        Me.mnuSelectTop1000.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectTop1000Current, Me.mnuSelectTop1000New})
        Me.mnuSelectTop1000.Name = "mnuSelectTop1000"
        Me.mnuSelectTop1000.Size = New System.Drawing.Size(198, 22)
        Me.mnuSelectTop1000.Text = "Select Top 1000 records"
        '
        'mnuSelectTop1000Current
        '
        Me.mnuSelectTop1000Current.Name = "mnuSelectTop1000Current"
        Me.mnuSelectTop1000Current.Size = New System.Drawing.Size(149, 22)
        Me.mnuSelectTop1000Current.Text = "Current Query"
        AddHandler Me.mnuSelectTop1000Current.Click, AddressOf Me.mnuSelectTop1000Current_Click
        '
        'mnuSelectTop1000New
        '
        Me.mnuSelectTop1000New.Name = "mnuSelectTop1000New"
        Me.mnuSelectTop1000New.Size = New System.Drawing.Size(149, 22)
        Me.mnuSelectTop1000New.Text = "New Query"
        AddHandler Me.mnuSelectTop1000New.Click, AddressOf Me.mnuSelectTop1000New_Click
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(195, 6)
        '
        'mnuScriptSelect
        '
        Me.mnuScriptSelect.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuScriptSelectCurrent, Me.mnuScriptSelectNew})
        Me.mnuScriptSelect.Name = "mnuScriptSelect"
        Me.mnuScriptSelect.Size = New System.Drawing.Size(198, 22)
        Me.mnuScriptSelect.Text = "Script Select "
        '
        'mnuScriptSelectCurrent
        '
        Me.mnuScriptSelectCurrent.Name = "mnuScriptSelectCurrent"
        Me.mnuScriptSelectCurrent.Size = New System.Drawing.Size(149, 22)
        Me.mnuScriptSelectCurrent.Text = "Current Query"
        AddHandler Me.mnuScriptSelectCurrent.Click, AddressOf Me.mnuScriptSelectCurrent_Click
        '
        'mnuScriptSelectNew
        '
        Me.mnuScriptSelectNew.Name = "mnuScriptSelectNew"
        Me.mnuScriptSelectNew.Size = New System.Drawing.Size(149, 22)
        Me.mnuScriptSelectNew.Text = "New Query"
        AddHandler Me.mnuScriptSelectNew.Click, AddressOf Me.mnuScriptSelectNew_Click
        '
        'scriptInsert
        '
        Me.scriptInsert.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.scriptInsertCurrent, Me.scriptInsertNew})
        Me.scriptInsert.Name = "scriptInsert"
        Me.scriptInsert.Size = New System.Drawing.Size(198, 22)
        Me.scriptInsert.Text = "Script Insert"
        '
        'scriptInsertCurrent
        '
        Me.scriptInsertCurrent.Name = "scriptInsertCurrent"
        Me.scriptInsertCurrent.Size = New System.Drawing.Size(149, 22)
        Me.scriptInsertCurrent.Text = "Current Query"
        AddHandler Me.scriptInsertCurrent.Click, AddressOf Me.scriptInsertCurrent_Click
        '
        'scriptInsertNew
        '
        Me.scriptInsertNew.Name = "scriptInsertNew"
        Me.scriptInsertNew.Size = New System.Drawing.Size(149, 22)
        Me.scriptInsertNew.Text = "New Query"
        AddHandler Me.scriptInsertNew.Click, AddressOf Me.scriptInsertNew_Click
        '
        'scriptUpdate
        '
        Me.scriptUpdate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.scriptUpdateCurrent, Me.scriptUpdateNew})
        Me.scriptUpdate.Name = "scriptUpdate"
        Me.scriptUpdate.Size = New System.Drawing.Size(198, 22)
        Me.scriptUpdate.Text = "Script Update"
        '
        'scriptUpdateCurrent
        '
        Me.scriptUpdateCurrent.Name = "scriptUpdateCurrent"
        Me.scriptUpdateCurrent.Size = New System.Drawing.Size(149, 22)
        Me.scriptUpdateCurrent.Text = "Current Query"
        AddHandler Me.scriptUpdateCurrent.Click, AddressOf Me.scriptUpdateCurrent_Click
        '
        'scriptUpdateNew
        '
        Me.scriptUpdateNew.Name = "scriptUpdateNew"
        Me.scriptUpdateNew.Size = New System.Drawing.Size(149, 22)
        Me.scriptUpdateNew.Text = "New Query"
        AddHandler Me.scriptUpdateNew.Click, AddressOf Me.scriptUpdateNew_Click
        '
        'imageList1
        '
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.imageList1.Images.SetKeyName(0, "Folder.ico")
        Me.imageList1.Images.SetKeyName(1, "Table.ico")
        Me.imageList1.Images.SetKeyName(2, "Query.ico")
        Me.imageList1.Images.SetKeyName(3, "PK.ico")
        Me.imageList1.Images.SetKeyName(4, "Field.ico")
        '
        'queryTabControl1
        '
        Me.queryTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.queryTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.queryTabControl1.Name = "queryTabControl1"
        Me.queryTabControl1.Size = New System.Drawing.Size(949, 593)
        Me.queryTabControl1.TabIndex = 0
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1118, 657)
        Me.Controls.Add(Me.splitContainer1)
        Me.Controls.Add(Me.statusStrip1)
        Me.Controls.Add(Me.toolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Access Management Studio Light"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.splitContainer1.Panel1.ResumeLayout(False)
        Me.splitContainer1.Panel2.ResumeLayout(False)
        Me.splitContainer1.ResumeLayout(False)
        Me.contextMenuStrip1.ResumeLayout(False)
        CType(Me.queryTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    Private toolStrip1 As ToolStrip
    Private toolConnect As ToolStripButton
    Private statusStrip1 As StatusStrip
    Private splitContainer1 As SplitContainer
    Private dbObjectTreeView1 As Global.IXREREX.Controls.DBObjectTreeView
    Private toolStripSeparator1 As ToolStripSeparator
    Private toolNewQuery As ToolStripButton
    Private toolStripSeparator2 As ToolStripSeparator
    Private toolExecute As ToolStripButton
    Private queryTabControl1 As Global.IXREREX.Controls.QueryTabControl
    Private toolOpenFile As ToolStripButton
    Private toolSaveAll As ToolStripButton
    Private toolSave As ToolStripButton
    Private toolStripSeparator3 As ToolStripSeparator
    Private contextMenuStrip1 As ContextMenuStrip
    Private copyToolStripMenuItem As ToolStripMenuItem
    Private toolStripSeparator4 As ToolStripSeparator
    Private mnuSelectTop1000 As ToolStripMenuItem
    Private toolStripSeparator5 As ToolStripSeparator
    Private mnuScriptSelect As ToolStripMenuItem
    Private scriptInsert As ToolStripMenuItem
    Private scriptUpdate As ToolStripMenuItem
    Private mnuSelectTop1000Current As ToolStripMenuItem
    Private mnuSelectTop1000New As ToolStripMenuItem
    Private mnuScriptSelectCurrent As ToolStripMenuItem
    Private mnuScriptSelectNew As ToolStripMenuItem
    Private scriptInsertCurrent As ToolStripMenuItem
    Private scriptInsertNew As ToolStripMenuItem
    Private scriptUpdateCurrent As ToolStripMenuItem
    Private scriptUpdateNew As ToolStripMenuItem
    Private mnuShowAllRecords As ToolStripMenuItem
    Private imageList1 As ImageList
End Class
End Namespace
