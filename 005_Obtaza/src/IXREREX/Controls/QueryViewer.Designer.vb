Imports Obtaza
Namespace Global.IXREREX.Controls
Partial Class QueryViewer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.splitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.memoEdit1 = New DevExpress.XtraEditors.MemoEdit()
        Me.resultTabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.resultTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.resultContainerPanel = New System.Windows.Forms.Panel()
        Me.messagesTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.messageTextBox = New System.Windows.Forms.TextBox()
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.toolShowHideGroupByRow = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolCopyResult = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolExport = New System.Windows.Forms.ToolStripButton()
        Me.toolQuickSerachClear = New System.Windows.Forms.ToolStripButton()
        Me.toolQuickSerachGo = New System.Windows.Forms.ToolStripButton()
        Me.toolQuickSearchText = New System.Windows.Forms.ToolStripTextBox()
        Me.toolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolFind = New System.Windows.Forms.ToolStripButton()
        Me.splitContainer1.Panel1.SuspendLayout()
        Me.splitContainer1.Panel2.SuspendLayout()
        Me.splitContainer1.SuspendLayout()
        CType(Me.memoEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.resultTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.resultTabControl.SuspendLayout()
        Me.resultTabPage.SuspendLayout()
        Me.messagesTabPage.SuspendLayout()
        Me.toolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'splitContainer1
        '
        Me.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.splitContainer1.Name = "splitContainer1"
        Me.splitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitContainer1.Panel1
        '
        Me.splitContainer1.Panel1.Controls.Add(Me.memoEdit1)
        '
        'splitContainer1.Panel2
        '
        Me.splitContainer1.Panel2.Controls.Add(Me.resultTabControl)
        Me.splitContainer1.Panel2.Controls.Add(Me.toolStrip1)
        Me.splitContainer1.Size = New System.Drawing.Size(903, 538)
        Me.splitContainer1.SplitterDistance = 188
        Me.splitContainer1.TabIndex = 0
        '
        'memoEdit1
        '
        Me.memoEdit1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.memoEdit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.memoEdit1.Location = New System.Drawing.Point(0, 0)
        Me.memoEdit1.Name = "memoEdit1"
        Me.memoEdit1.Properties.AcceptsTab = True
        Me.memoEdit1.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.memoEdit1.Properties.Appearance.Options.UseFont = True
        Me.memoEdit1.Properties.HideSelection = False
        Me.memoEdit1.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.memoEdit1.Properties.WordWrap = False
        Me.memoEdit1.Size = New System.Drawing.Size(903, 188)
        Me.memoEdit1.TabIndex = 0
        '
        'resultTabControl
        '
        Me.resultTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.resultTabControl.Location = New System.Drawing.Point(0, 25)
        Me.resultTabControl.Name = "resultTabControl"
        Me.resultTabControl.SelectedTabPage = Me.resultTabPage
        Me.resultTabControl.Size = New System.Drawing.Size(903, 321)
        Me.resultTabControl.TabIndex = 4
        Me.resultTabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.resultTabPage, Me.messagesTabPage})
        '
        'resultTabPage
        '
        Me.resultTabPage.AutoScroll = True
        Me.resultTabPage.Controls.Add(Me.resultContainerPanel)
        Me.resultTabPage.Name = "resultTabPage"
        Me.resultTabPage.Size = New System.Drawing.Size(896, 292)
        Me.resultTabPage.Text = "Results"
        '
        'resultContainerPanel
        '
        Me.resultContainerPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.resultContainerPanel.Location = New System.Drawing.Point(0, 0)
        Me.resultContainerPanel.Name = "resultContainerPanel"
        Me.resultContainerPanel.Size = New System.Drawing.Size(896, 292)
        Me.resultContainerPanel.TabIndex = 0
        '
        'messagesTabPage
        '
        Me.messagesTabPage.Controls.Add(Me.messageTextBox)
        Me.messagesTabPage.Name = "messagesTabPage"
        Me.messagesTabPage.Size = New System.Drawing.Size(896, 292)
        Me.messagesTabPage.Text = "Messages"
        '
        'messageTextBox
        '
        Me.messageTextBox.BackColor = System.Drawing.Color.White
        Me.messageTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.messageTextBox.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.messageTextBox.ForeColor = System.Drawing.Color.Red
        Me.messageTextBox.Location = New System.Drawing.Point(0, 0)
        Me.messageTextBox.Multiline = True
        Me.messageTextBox.Name = "messageTextBox"
        Me.messageTextBox.ReadOnly = True
        Me.messageTextBox.Size = New System.Drawing.Size(896, 292)
        Me.messageTextBox.TabIndex = 3
        '
        'toolStrip1
        '
        Me.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolShowHideGroupByRow, Me.toolStripSeparator1, Me.toolCopyResult, Me.toolStripSeparator2, Me.toolExport, Me.toolQuickSerachClear, Me.toolQuickSerachGo, Me.toolQuickSearchText, Me.toolStripLabel1, Me.toolStripSeparator3, Me.toolFind})
        Me.toolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.toolStrip1.Size = New System.Drawing.Size(903, 25)
        Me.toolStrip1.TabIndex = 1
        Me.toolStrip1.Text = "toolStrip1"
        '
        'toolShowHideGroupByRow
        '
        Me.toolShowHideGroupByRow.Checked = True
        Me.toolShowHideGroupByRow.CheckOnClick = True
        Me.toolShowHideGroupByRow.CheckState = System.Windows.Forms.CheckState.Checked
        Me.toolShowHideGroupByRow.Image = Global.IXREREX.Properties.Resources.Group
        Me.toolShowHideGroupByRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolShowHideGroupByRow.Name = "toolShowHideGroupByRow"
        Me.toolShowHideGroupByRow.Size = New System.Drawing.Size(134, 22)
        Me.toolShowHideGroupByRow.Text = "Show Group by Row"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'toolCopyResult
        '
        Me.toolCopyResult.Image = Global.IXREREX.Properties.Resources.Copy
        Me.toolCopyResult.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolCopyResult.Name = "toolCopyResult"
        Me.toolCopyResult.Size = New System.Drawing.Size(55, 22)
        Me.toolCopyResult.Text = "Copy"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'toolExport
        '
        Me.toolExport.Image = Global.IXREREX.Properties.Resources.Icon_Excel
        Me.toolExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolExport.Name = "toolExport"
        Me.toolExport.Size = New System.Drawing.Size(60, 22)
        Me.toolExport.Text = "Export"
        '
        'toolQuickSerachClear
        '
        Me.toolQuickSerachClear.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolQuickSerachClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolQuickSerachClear.Image = Global.IXREREX.Properties.Resources.Symbol_Delete
        Me.toolQuickSerachClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolQuickSerachClear.Name = "toolQuickSerachClear"
        Me.toolQuickSerachClear.Size = New System.Drawing.Size(23, 22)
        Me.toolQuickSerachClear.Text = "toolStripButton4"
        '
        'toolQuickSerachGo
        '
        Me.toolQuickSerachGo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolQuickSerachGo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolQuickSerachGo.Image = Global.IXREREX.Properties.Resources.Symbol_Refresh
        Me.toolQuickSerachGo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolQuickSerachGo.Name = "toolQuickSerachGo"
        Me.toolQuickSerachGo.Size = New System.Drawing.Size(23, 22)
        Me.toolQuickSerachGo.Text = "toolStripButton4"
        '
        'toolQuickSearchText
        '
        Me.toolQuickSearchText.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolQuickSearchText.Name = "toolQuickSearchText"
        Me.toolQuickSearchText.Size = New System.Drawing.Size(100, 25)
        '
        'toolStripLabel1
        '
        Me.toolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolStripLabel1.Name = "toolStripLabel1"
        Me.toolStripLabel1.Size = New System.Drawing.Size(82, 22)
        Me.toolStripLabel1.Text = "Quick Search :"
        '
        'toolStripSeparator3
        '
        Me.toolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolStripSeparator3.Name = "toolStripSeparator3"
        Me.toolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'toolFind
        '
        Me.toolFind.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolFind.Image = Global.IXREREX.Properties.Resources.Icon_Find
        Me.toolFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolFind.Name = "toolFind"
        Me.toolFind.Size = New System.Drawing.Size(59, 22)
        Me.toolFind.Text = "Find..."
        '
        'QueryViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splitContainer1)
        Me.Name = "QueryViewer"
        Me.Size = New System.Drawing.Size(903, 538)
        Me.splitContainer1.Panel1.ResumeLayout(False)
        Me.splitContainer1.Panel2.ResumeLayout(False)
        Me.splitContainer1.Panel2.PerformLayout()
        Me.splitContainer1.ResumeLayout(False)
        CType(Me.memoEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.resultTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.resultTabControl.ResumeLayout(False)
        Me.resultTabPage.ResumeLayout(False)
        Me.messagesTabPage.ResumeLayout(False)
        Me.messagesTabPage.PerformLayout()
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents splitContainer1 As System.Windows.Forms.SplitContainer
    Private WithEvents toolStrip1 As System.Windows.Forms.ToolStrip
    Private WithEvents toolShowHideGroupByRow As System.Windows.Forms.ToolStripButton
    Private WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents toolExport As System.Windows.Forms.ToolStripButton
    Private WithEvents toolQuickSerachGo As System.Windows.Forms.ToolStripButton
    Private WithEvents toolQuickSearchText As System.Windows.Forms.ToolStripTextBox
    Private WithEvents toolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Private WithEvents memoEdit1 As DevExpress.XtraEditors.MemoEdit
    Private WithEvents messageTextBox As System.Windows.Forms.TextBox
    Private WithEvents resultTabControl As DevExpress.XtraTab.XtraTabControl
    Private WithEvents resultTabPage As DevExpress.XtraTab.XtraTabPage
    Private WithEvents messagesTabPage As DevExpress.XtraTab.XtraTabPage
    Private WithEvents resultContainerPanel As System.Windows.Forms.Panel
    Private WithEvents toolCopyResult As System.Windows.Forms.ToolStripButton
    Private WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents toolFind As System.Windows.Forms.ToolStripButton
    Private WithEvents toolQuickSerachClear As System.Windows.Forms.ToolStripButton
End Class
End Namespace
