Namespace Security
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageSecurityForm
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
      Me.components = New System.ComponentModel.Container()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManageSecurityForm))
      Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
      Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
      Me.navigationControl = New DevExpress.XtraNavBar.NavBarControl()
      Me.navigationGroup = New DevExpress.XtraNavBar.NavBarGroup()
      Me.userLink = New DevExpress.XtraNavBar.NavBarItem()
      Me.rolesLink = New DevExpress.XtraNavBar.NavBarItem()
      Me.featureLink = New DevExpress.XtraNavBar.NavBarItem()
      Me.activeUserLink = New DevExpress.XtraNavBar.NavBarItem()
      Me.NavBarItem4 = New DevExpress.XtraNavBar.NavBarItem()
      Me.containerPanel = New DevExpress.XtraEditors.PanelControl()
      Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
      Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
      Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
      Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
      Me.SplitContainer1.Panel1.SuspendLayout()
      Me.SplitContainer1.Panel2.SuspendLayout()
      Me.SplitContainer1.SuspendLayout()
      CType(Me.navigationControl, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.containerPanel, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.MenuStrip2.SuspendLayout()
      Me.SuspendLayout()
      '
      'ImageList1
      '
      Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
      Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
      Me.ImageList1.Images.SetKeyName(0, "Windows-Security.ico")
      Me.ImageList1.Images.SetKeyName(1, "Panel Settings.png")
      Me.ImageList1.Images.SetKeyName(2, "Borsalino.ico")
      Me.ImageList1.Images.SetKeyName(3, "User.ico")
      Me.ImageList1.Images.SetKeyName(4, "dossier-user.ico")
      Me.ImageList1.Images.SetKeyName(5, "ownfiles.png")
      Me.ImageList1.Images.SetKeyName(6, "user1.png")
      Me.ImageList1.Images.SetKeyName(7, "user_edit48.gif")
      Me.ImageList1.Images.SetKeyName(8, "edit.ico")
      Me.ImageList1.Images.SetKeyName(9, "publicfolder.ico")
      '
      'SplitContainer1
      '
      Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
      Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
      Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
      Me.SplitContainer1.Name = "SplitContainer1"
      '
      'SplitContainer1.Panel1
      '
      Me.SplitContainer1.Panel1.Controls.Add(Me.navigationControl)
      '
      'SplitContainer1.Panel2
      '
      Me.SplitContainer1.Panel2.Controls.Add(Me.containerPanel)
      Me.SplitContainer1.Size = New System.Drawing.Size(911, 491)
      Me.SplitContainer1.SplitterDistance = 160
      Me.SplitContainer1.TabIndex = 6
      '
      'navigationControl
      '
      Me.navigationControl.ActiveGroup = Me.navigationGroup
      Me.navigationControl.ContentButtonHint = Nothing
      Me.navigationControl.Dock = System.Windows.Forms.DockStyle.Fill
      Me.navigationControl.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.navigationGroup})
      Me.navigationControl.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.userLink, Me.rolesLink, Me.featureLink, Me.NavBarItem4, Me.activeUserLink})
      Me.navigationControl.Location = New System.Drawing.Point(0, 0)
      Me.navigationControl.Name = "navigationControl"
      Me.navigationControl.OptionsNavPane.ExpandedWidth = 179
      Me.navigationControl.Size = New System.Drawing.Size(160, 491)
      Me.navigationControl.TabIndex = 0
      Me.navigationControl.Text = "NavBarControl1"
      Me.navigationControl.View = New DevExpress.XtraNavBar.ViewInfo.XP2ViewInfoRegistrator()
      '
      'navigationGroup
      '
      Me.navigationGroup.Caption = "System Security"
      Me.navigationGroup.Expanded = True
      Me.navigationGroup.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.userLink), New DevExpress.XtraNavBar.NavBarItemLink(Me.rolesLink), New DevExpress.XtraNavBar.NavBarItemLink(Me.featureLink), New DevExpress.XtraNavBar.NavBarItemLink(Me.activeUserLink)})
      Me.navigationGroup.Name = "navigationGroup"
      '
      'userLink
      '
      Me.userLink.Caption = "Users"
      Me.userLink.LargeImage = CType(resources.GetObject("userLink.LargeImage"), System.Drawing.Image)
      Me.userLink.Name = "userLink"
      '
      'rolesLink
      '
      Me.rolesLink.Caption = "Roles"
      Me.rolesLink.LargeImage = CType(resources.GetObject("rolesLink.LargeImage"), System.Drawing.Image)
      Me.rolesLink.Name = "rolesLink"
      '
      'featureLink
      '
      Me.featureLink.Caption = "Features"
      Me.featureLink.LargeImage = CType(resources.GetObject("featureLink.LargeImage"), System.Drawing.Image)
      Me.featureLink.Name = "featureLink"
      '
      'activeUserLink
      '
      Me.activeUserLink.Caption = "Active Uses"
      Me.activeUserLink.LargeImage = CType(resources.GetObject("activeUserLink.LargeImage"), System.Drawing.Image)
      Me.activeUserLink.Name = "activeUserLink"
      '
      'NavBarItem4
      '
      Me.NavBarItem4.Caption = "View Roles"
      Me.NavBarItem4.Name = "NavBarItem4"
      '
      'containerPanel
      '
      Me.containerPanel.Dock = System.Windows.Forms.DockStyle.Fill
      Me.containerPanel.Location = New System.Drawing.Point(0, 0)
      Me.containerPanel.Name = "containerPanel"
      Me.containerPanel.Size = New System.Drawing.Size(747, 491)
      Me.containerPanel.TabIndex = 0
      '
      'MenuStrip2
      '
      Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
      Me.MenuStrip2.Location = New System.Drawing.Point(0, 0)
      Me.MenuStrip2.Name = "MenuStrip2"
      Me.MenuStrip2.Size = New System.Drawing.Size(911, 24)
      Me.MenuStrip2.TabIndex = 10
      Me.MenuStrip2.Text = "MenuStrip2"
      '
      'ToolStripMenuItem1
      '
      Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.mnuClose})
      Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
      Me.ToolStripMenuItem1.Size = New System.Drawing.Size(35, 20)
      Me.ToolStripMenuItem1.Text = "File"
      '
      'ToolStripSeparator3
      '
      Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
      Me.ToolStripSeparator3.Size = New System.Drawing.Size(149, 6)
      '
      'mnuClose
      '
      Me.mnuClose.Name = "mnuClose"
      Me.mnuClose.Size = New System.Drawing.Size(152, 22)
      Me.mnuClose.Text = "Close"
      '
      'StatusStrip2
      '
      Me.StatusStrip2.Location = New System.Drawing.Point(0, 515)
      Me.StatusStrip2.Name = "StatusStrip2"
      Me.StatusStrip2.Size = New System.Drawing.Size(911, 22)
      Me.StatusStrip2.SizingGrip = False
      Me.StatusStrip2.TabIndex = 12
      Me.StatusStrip2.Text = "StatusStrip2"
      '
      'ManageSecurityForm
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(911, 537)
      Me.Controls.Add(Me.SplitContainer1)
      Me.Controls.Add(Me.MenuStrip2)
      Me.Controls.Add(Me.StatusStrip2)
      Me.Name = "ManageSecurityForm"
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Manage Security"
      Me.SplitContainer1.Panel1.ResumeLayout(False)
      Me.SplitContainer1.Panel2.ResumeLayout(False)
      Me.SplitContainer1.ResumeLayout(False)
      CType(Me.navigationControl, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.containerPanel, System.ComponentModel.ISupportInitialize).EndInit()
      Me.MenuStrip2.ResumeLayout(False)
      Me.MenuStrip2.PerformLayout()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
   Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
   Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
   Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
   Friend WithEvents navigationControl As DevExpress.XtraNavBar.NavBarControl
   Friend WithEvents navigationGroup As DevExpress.XtraNavBar.NavBarGroup
   Friend WithEvents userLink As DevExpress.XtraNavBar.NavBarItem
   Friend WithEvents rolesLink As DevExpress.XtraNavBar.NavBarItem
   Friend WithEvents featureLink As DevExpress.XtraNavBar.NavBarItem
   Friend WithEvents NavBarItem4 As DevExpress.XtraNavBar.NavBarItem
   Friend WithEvents activeUserLink As DevExpress.XtraNavBar.NavBarItem
   Friend WithEvents containerPanel As DevExpress.XtraEditors.PanelControl
End Class
End Namespace
