Namespace Diagnostics
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EventViewerForm
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim GradientMap1 As Xceed.Grid.GradientMap = New Xceed.Grid.GradientMap()
        Dim GradientStop1 As Xceed.Grid.GradientStop = New Xceed.Grid.GradientStop()
        Dim GradientStop2 As Xceed.Grid.GradientStop = New Xceed.Grid.GradientStop()
        Dim GradientMap2 As Xceed.Grid.GradientMap = New Xceed.Grid.GradientMap()
        Dim GradientStop3 As Xceed.Grid.GradientStop = New Xceed.Grid.GradientStop()
        Dim GradientStop4 As Xceed.Grid.GradientStop = New Xceed.Grid.GradientStop()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Application Events")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EventViewerForm))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.xgrid = New Xceed.Grid.GridControl()
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow()
        Me.VisualGridElementStyle1 = New Xceed.Grid.VisualGridElementStyle()
        Me.GroupByRow1 = New Xceed.Grid.GroupByRow()
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow()
        Me.cellColumnManagerRow1SysEventID = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1EventType = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1EventDate = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1Source = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1ProcessName = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1UserName = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1ComputerName = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1Description = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1TechnicalInfo = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1CustomInfo1 = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1CustomInfo2 = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1CustomInfo3 = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1CustomInfo4 = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1IsReported = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1DateReported = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1ReportedBy = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1DateViewed = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1LastViewedBy = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1ScreenState = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1RecordTimeStamp = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1Fields = New Xceed.Grid.ColumnManagerCell()
        Me.treeview = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.DocumentPresentation1 = New TD.Eyefinder.DocumentPresentation()
        Me.rtb = New System.Windows.Forms.RichTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lnkEmail = New System.Windows.Forms.LinkLabel()
        Me.label2 = New System.Windows.Forms.Label()
        Me.lnkViewScreen = New System.Windows.Forms.LinkLabel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.HeaderControlContent = New TD.Eyefinder.HeaderControl()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.toolFilter = New System.Windows.Forms.ToolStripButton()
        Me.toolSearch = New System.Windows.Forms.ToolStripButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.HeaderControlLeft = New TD.Eyefinder.HeaderControl()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.toolRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Panel1.SuspendLayout()
        CType(Me.xgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DocumentPresentation1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DocumentPresentation1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.HeaderControlContent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderControlContent.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.HeaderControlLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderControlLeft.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 631)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(949, 40)
        Me.Panel1.TabIndex = 33
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(866, 11)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'xgrid
        '
        Me.xgrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.xgrid.ClipCurrentCellSelection = False
        Me.xgrid.DataRowTemplate = Me.dataRowTemplate1
        Me.xgrid.DataRowTemplateStyles.Add(Me.VisualGridElementStyle1)
        Me.xgrid.DataSource = Me.BindingSource1
        Me.xgrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xgrid.ErrorVisualStyle.OverrideUIStyle = False
        Me.xgrid.FixedColumnSplitter.Visible = False
        Me.xgrid.FixedHeaderRows.Add(Me.GroupByRow1)
        Me.xgrid.FixedHeaderRows.Add(Me.ColumnManagerRow1)
        Me.xgrid.GridLineColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.xgrid.InactiveSelectionVisualStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.xgrid.InactiveSelectionVisualStyle.ForeColor = System.Drawing.Color.Black
        Me.xgrid.InactiveSelectionVisualStyle.OverrideUIStyle = True
        Me.xgrid.Location = New System.Drawing.Point(1, 77)
        Me.xgrid.Name = "xgrid"
        Me.xgrid.OverrideUIStyle = False
        GradientMap1.GradientMode = Xceed.UI.GradientMode.Vertical
        GradientStop1.Color = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        GradientStop1.Offset = 0.0R
        GradientStop2.Color = System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(255, Byte), Integer))
        GradientStop2.Offset = 1.0R
        GradientMap1.GradientStops.Add(GradientStop1)
        GradientMap1.GradientStops.Add(GradientStop2)
        Me.xgrid.RowSelectorPane.GradientMap = GradientMap1
        Me.xgrid.RowSelectorPane.HotVisualStyle.OverrideUIStyle = True
        Me.xgrid.RowSelectorPane.OverrideUIStyle = True
        Me.xgrid.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.xgrid.SelectionVisualStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(167, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.xgrid.SelectionVisualStyle.ForeColor = System.Drawing.Color.Black
        Me.xgrid.SelectionVisualStyle.OverrideUIStyle = True
        Me.xgrid.ShowFocusRectangle = False
        Me.xgrid.Size = New System.Drawing.Size(768, 279)
        Me.xgrid.TabIndex = 34
        '
        'dataRowTemplate1
        '
        Me.dataRowTemplate1.Height = 23
        '
        'VisualGridElementStyle1
        '
        Me.VisualGridElementStyle1.HotVisualStyle.OverrideUIStyle = True
        Me.VisualGridElementStyle1.OverrideUIStyle = False
        '
        'GroupByRow1
        '
        Me.GroupByRow1.BackColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.GroupByRow1.HotVisualStyle.OverrideUIStyle = True
        Me.GroupByRow1.OverrideUIStyle = True
        '
        'ColumnManagerRow1
        '
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1SysEventID)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1EventType)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1EventDate)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Source)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ProcessName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1UserName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ComputerName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Description)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1TechnicalInfo)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1CustomInfo1)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1CustomInfo2)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1CustomInfo3)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1CustomInfo4)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1IsReported)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1DateReported)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ReportedBy)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1DateViewed)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1LastViewedBy)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ScreenState)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1RecordTimeStamp)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Fields)
        GradientStop3.Color = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(255, Byte), Integer))
        GradientStop3.Offset = 0.0R
        GradientStop4.Color = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(255, Byte), Integer))
        GradientStop4.Offset = 1.0R
        GradientMap2.GradientStops.Add(GradientStop3)
        GradientMap2.GradientStops.Add(GradientStop4)
        Me.ColumnManagerRow1.GradientMap = GradientMap2
        Me.ColumnManagerRow1.HotVisualStyle.OverrideUIStyle = False
        Me.ColumnManagerRow1.OverrideUIStyle = True
        '
        'cellColumnManagerRow1SysEventID
        '
        Me.cellColumnManagerRow1SysEventID.Initialize("SysEventID")
        '
        'cellColumnManagerRow1EventType
        '
        Me.cellColumnManagerRow1EventType.Initialize("EventType")
        '
        'cellColumnManagerRow1EventDate
        '
        Me.cellColumnManagerRow1EventDate.Initialize("EventDate")
        '
        'cellColumnManagerRow1Source
        '
        Me.cellColumnManagerRow1Source.Initialize("Source")
        '
        'cellColumnManagerRow1ProcessName
        '
        Me.cellColumnManagerRow1ProcessName.Initialize("ProcessName")
        '
        'cellColumnManagerRow1UserName
        '
        Me.cellColumnManagerRow1UserName.Initialize("UserName")
        '
        'cellColumnManagerRow1ComputerName
        '
        Me.cellColumnManagerRow1ComputerName.Initialize("ComputerName")
        '
        'cellColumnManagerRow1Description
        '
        Me.cellColumnManagerRow1Description.Initialize("Description")
        '
        'cellColumnManagerRow1TechnicalInfo
        '
        Me.cellColumnManagerRow1TechnicalInfo.Initialize("TechnicalInfo")
        '
        'cellColumnManagerRow1CustomInfo1
        '
        Me.cellColumnManagerRow1CustomInfo1.Initialize("CustomInfo1")
        '
        'cellColumnManagerRow1CustomInfo2
        '
        Me.cellColumnManagerRow1CustomInfo2.Initialize("CustomInfo2")
        '
        'cellColumnManagerRow1CustomInfo3
        '
        Me.cellColumnManagerRow1CustomInfo3.Initialize("CustomInfo3")
        '
        'cellColumnManagerRow1CustomInfo4
        '
        Me.cellColumnManagerRow1CustomInfo4.Initialize("CustomInfo4")
        '
        'cellColumnManagerRow1IsReported
        '
        Me.cellColumnManagerRow1IsReported.Initialize("IsReported")
        '
        'cellColumnManagerRow1DateReported
        '
        Me.cellColumnManagerRow1DateReported.Initialize("DateReported")
        '
        'cellColumnManagerRow1ReportedBy
        '
        Me.cellColumnManagerRow1ReportedBy.Initialize("ReportedBy")
        '
        'cellColumnManagerRow1DateViewed
        '
        Me.cellColumnManagerRow1DateViewed.Initialize("DateViewed")
        '
        'cellColumnManagerRow1LastViewedBy
        '
        Me.cellColumnManagerRow1LastViewedBy.Initialize("LastViewedBy")
        '
        'cellColumnManagerRow1ScreenState
        '
        Me.cellColumnManagerRow1ScreenState.Initialize("ScreenState")
        '
        'cellColumnManagerRow1RecordTimeStamp
        '
        Me.cellColumnManagerRow1RecordTimeStamp.Initialize("RecordTimeStamp")
        '
        'cellColumnManagerRow1Fields
        '
        Me.cellColumnManagerRow1Fields.Initialize("Fields")
        '
        'treeview
        '
        Me.treeview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeview.HideSelection = False
        Me.treeview.ImageIndex = 0
        Me.treeview.ImageList = Me.ImageList1
        Me.treeview.Location = New System.Drawing.Point(1, 22)
        Me.treeview.Name = "treeview"
        TreeNode1.Name = "ApplicationEvents"
        TreeNode1.Text = "Application Events"
        Me.treeview.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.treeview.SelectedImageIndex = 0
        Me.treeview.Size = New System.Drawing.Size(173, 583)
        Me.treeview.TabIndex = 35
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "webcheck.dll_I0079_0409.ico")
        Me.ImageList1.Images.SetKeyName(1, "WCESMgr.exe_I00d4_0409.ico")
        Me.ImageList1.Images.SetKeyName(2, "CDSpeed.exe_I0084_0409.ico")
        Me.ImageList1.Images.SetKeyName(3, "WCESMgr.exe_I00e2_0409.ico")
        Me.ImageList1.Images.SetKeyName(4, "wininet.dll.mui_I0089_0409.ico")
        Me.ImageList1.Images.SetKeyName(5, "eBook.api_I0074_0409.ico")
        Me.ImageList1.Images.SetKeyName(6, "inetcpl.cpl_I1201_0409.ico")
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Text = "&Save"
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintToolStripButton.Text = "&Print"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolStripButton, Me.PrintToolStripButton, Me.toolStripSeparator, Me.HelpToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(949, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'DocumentPresentation1
        '
        Me.DocumentPresentation1.Controls.Add(Me.rtb)
        Me.DocumentPresentation1.Controls.Add(Me.Label1)
        Me.DocumentPresentation1.Controls.Add(Me.RichTextBox1)
        Me.DocumentPresentation1.Controls.Add(Me.Panel2)
        Me.DocumentPresentation1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocumentPresentation1.Location = New System.Drawing.Point(0, 0)
        Me.DocumentPresentation1.Name = "DocumentPresentation1"
        Me.DocumentPresentation1.Size = New System.Drawing.Size(770, 245)
        Me.DocumentPresentation1.TabIndex = 37
        Me.DocumentPresentation1.Text = "DocumentPresentation1"
        '
        'rtb
        '
        Me.rtb.BackColor = System.Drawing.SystemColors.Window
        Me.rtb.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtb.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BindingSource1, "TechnicalInfo", True))
        Me.rtb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtb.Location = New System.Drawing.Point(8, 167)
        Me.rtb.Name = "rtb"
        Me.rtb.ReadOnly = True
        Me.rtb.ShowSelectionMargin = True
        Me.rtb.Size = New System.Drawing.Size(754, 70)
        Me.rtb.TabIndex = 3
        Me.rtb.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtb, "Technical details of this event")
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(8, 154)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(754, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Techninal Details"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BindingSource1, "Description", True))
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RichTextBox1.Location = New System.Drawing.Point(8, 68)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.ShowSelectionMargin = True
        Me.RichTextBox1.Size = New System.Drawing.Size(754, 86)
        Me.RichTextBox1.TabIndex = 4
        Me.RichTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.RichTextBox1, "Description of this event")
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lnkEmail)
        Me.Panel2.Controls.Add(Me.label2)
        Me.Panel2.Controls.Add(Me.lnkViewScreen)
        Me.Panel2.Controls.Add(Me.lblTitle)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(8, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.Panel2.Size = New System.Drawing.Size(754, 60)
        Me.Panel2.TabIndex = 2
        '
        'lnkEmail
        '
        Me.lnkEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkEmail.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lnkEmail.ImageKey = "eBook.api_I0074_0409.ico"
        Me.lnkEmail.ImageList = Me.ImageList1
        Me.lnkEmail.Location = New System.Drawing.Point(642, 27)
        Me.lnkEmail.Name = "lnkEmail"
        Me.lnkEmail.Size = New System.Drawing.Size(108, 22)
        Me.lnkEmail.TabIndex = 4
        Me.lnkEmail.TabStop = True
        Me.lnkEmail.Text = "Report this event"
        Me.lnkEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lnkEmail, "Click to email this event to support department")
        '
        'label2
        '
        Me.label2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.label2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.label2.Location = New System.Drawing.Point(0, 55)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(754, 1)
        Me.label2.TabIndex = 3
        '
        'lnkViewScreen
        '
        Me.lnkViewScreen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnkViewScreen.ImageKey = "inetcpl.cpl_I1201_0409.ico"
        Me.lnkViewScreen.ImageList = Me.ImageList1
        Me.lnkViewScreen.Location = New System.Drawing.Point(2, 27)
        Me.lnkViewScreen.Name = "lnkViewScreen"
        Me.lnkViewScreen.Size = New System.Drawing.Size(117, 18)
        Me.lnkViewScreen.TabIndex = 1
        Me.lnkViewScreen.TabStop = True
        Me.lnkViewScreen.Text = "View Screen State"
        Me.lnkViewScreen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lnkViewScreen, "Click to view screen captured for this event")
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(340, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Source"
        '
        'HeaderControlContent
        '
        Me.HeaderControlContent.Controls.Add(Me.xgrid)
        Me.HeaderControlContent.Controls.Add(Me.ToolStrip2)
        Me.HeaderControlContent.Controls.Add(Me.Panel3)
        Me.HeaderControlContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderControlContent.HeaderFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderControlContent.Location = New System.Drawing.Point(0, 0)
        Me.HeaderControlContent.Name = "HeaderControlContent"
        Me.HeaderControlContent.Size = New System.Drawing.Size(770, 357)
        Me.HeaderControlContent.TabIndex = 38
        Me.HeaderControlContent.Text = "Event History"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolFilter, Me.toolSearch, Me.ToolStripSeparator1, Me.toolRefresh})
        Me.ToolStrip2.Location = New System.Drawing.Point(1, 52)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(768, 25)
        Me.ToolStrip2.TabIndex = 35
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'toolFilter
        '
        Me.toolFilter.Enabled = False
        Me.toolFilter.Image = CType(resources.GetObject("toolFilter.Image"), System.Drawing.Image)
        Me.toolFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolFilter.Name = "toolFilter"
        Me.toolFilter.Size = New System.Drawing.Size(51, 22)
        Me.toolFilter.Text = "Filter"
        '
        'toolSearch
        '
        Me.toolSearch.Image = CType(resources.GetObject("toolSearch.Image"), System.Drawing.Image)
        Me.toolSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolSearch.Name = "toolSearch"
        Me.toolSearch.Size = New System.Drawing.Size(60, 22)
        Me.toolSearch.Text = "Search"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(1, 22)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(768, 30)
        Me.Panel3.TabIndex = 36
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(358, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "The following events were generated during the normal use of application. "
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.HeaderControlLeft)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(949, 606)
        Me.SplitContainer1.SplitterDistance = 175
        Me.SplitContainer1.TabIndex = 39
        '
        'HeaderControlLeft
        '
        Me.HeaderControlLeft.Controls.Add(Me.treeview)
        Me.HeaderControlLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderControlLeft.HeaderFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.HeaderControlLeft.Name = "HeaderControlLeft"
        Me.HeaderControlLeft.Size = New System.Drawing.Size(175, 606)
        Me.HeaderControlLeft.TabIndex = 40
        Me.HeaderControlLeft.Text = "Event Dates"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.HeaderControlContent)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.DocumentPresentation1)
        Me.SplitContainer2.Size = New System.Drawing.Size(770, 606)
        Me.SplitContainer2.SplitterDistance = 357
        Me.SplitContainer2.TabIndex = 0
        '
        'BindingSource1
        '
        Me.BindingSource1.DataSource = GetType(Obtaza.Diagnostics.SysEventEntries)
        '
        'toolRefresh
        '
        Me.toolRefresh.Image = CType(resources.GetObject("toolRefresh.Image"), System.Drawing.Image)
        Me.toolRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolRefresh.Name = "toolRefresh"
        Me.toolRefresh.Size = New System.Drawing.Size(91, 22)
        Me.toolRefresh.Text = "Refresh Data"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'EventViewerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(949, 671)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "EventViewerForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Application Events"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        CType(Me.xgrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DocumentPresentation1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DocumentPresentation1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.HeaderControlContent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderControlContent.ResumeLayout(False)
        Me.HeaderControlContent.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.HeaderControlLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderControlLeft.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents xgrid As Xceed.Grid.GridControl
    Friend WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Friend WithEvents GroupByRow1 As Xceed.Grid.GroupByRow
    Friend WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents treeview As System.Windows.Forms.TreeView
    Friend WithEvents colScreenState As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDateViewed As Xceed.Grid.DataBoundColumn
    Friend WithEvents colEventDate As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDateReported As Xceed.Grid.DataBoundColumn
    Friend WithEvents colLastViewedBy As Xceed.Grid.DataBoundColumn
    Friend WithEvents colUserName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colReportedBy As Xceed.Grid.DataBoundColumn
    Friend WithEvents colFields As Xceed.Grid.DataBoundColumn
    Friend WithEvents colProcessName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colComputerName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDescription As Xceed.Grid.DataBoundColumn
    Friend WithEvents colSysEventID As Xceed.Grid.DataBoundColumn
    Friend WithEvents colIsReported As Xceed.Grid.DataBoundColumn
    Friend WithEvents colEventType As Xceed.Grid.DataBoundColumn
    Friend WithEvents colRecordTimeStamp As Xceed.Grid.DataBoundColumn
    Friend WithEvents colSource As Xceed.Grid.DataBoundColumn
    Friend WithEvents celldataRowTemplate1ScreenState As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1DateViewed As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1EventDate As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1DateReported As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1LastViewedBy As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1UserName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1ReportedBy As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Fields As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1ProcessName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1ComputerName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Description As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1SysEventID As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1IsReported As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1EventType As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1RecordTimeStamp As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Source As Xceed.Grid.DataCell
    Friend WithEvents cellColumnManagerRow1ScreenState As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1DateViewed As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1EventDate As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1DateReported As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1LastViewedBy As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1UserName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1ReportedBy As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Fields As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1ProcessName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1ComputerName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Description As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1SysEventID As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1IsReported As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1EventType As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1RecordTimeStamp As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Source As Xceed.Grid.ColumnManagerCell
    Friend WithEvents colCustomInfo3 As Xceed.Grid.DataBoundColumn
    Friend WithEvents colCustomInfo1 As Xceed.Grid.DataBoundColumn
    Friend WithEvents colCustomInfo4 As Xceed.Grid.DataBoundColumn
    Friend WithEvents colTechnicalInfo As Xceed.Grid.DataBoundColumn
    Friend WithEvents colCustomInfo2 As Xceed.Grid.DataBoundColumn
    Friend WithEvents celldataRowTemplate1CustomInfo3 As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1CustomInfo1 As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1CustomInfo4 As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1TechnicalInfo As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1CustomInfo2 As Xceed.Grid.DataCell
    Friend WithEvents VisualGridElementStyle1 As Xceed.Grid.VisualGridElementStyle
    Friend WithEvents cellColumnManagerRow1CustomInfo3 As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1CustomInfo1 As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1CustomInfo4 As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1TechnicalInfo As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1CustomInfo2 As Xceed.Grid.ColumnManagerCell
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents DocumentPresentation1 As TD.Eyefinder.DocumentPresentation
    Friend WithEvents HeaderControlContent As TD.Eyefinder.HeaderControl
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents HeaderControlLeft As TD.Eyefinder.HeaderControl
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents lnkViewScreen As System.Windows.Forms.LinkLabel
    Private WithEvents lblTitle As System.Windows.Forms.Label
    Private WithEvents rtb As System.Windows.Forms.RichTextBox
    Private WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Private WithEvents lnkEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents toolFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolRefresh As System.Windows.Forms.ToolStripButton

End Class
End Namespace
