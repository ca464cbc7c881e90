Namespace Security
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageMenuForm
    Inherits Obtaza.Windows.Forms.BaseForm

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node4")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node3", New System.Windows.Forms.TreeNode() {TreeNode6})
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node0", New System.Windows.Forms.TreeNode() {TreeNode7})
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node1")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node2")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManageMenuForm))
        Me.tvMenu = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tvSelected = New System.Windows.Forms.TreeView
        Me.Panel1 = New Obtaza.Windows.Forms.ButtonPanel
        Me.AppHeaderControl = New TD.Eyefinder.HeaderControl
        Me.AllowedRoleHeader = New TD.Eyefinder.HeaderControl
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnRemoveAll = New System.Windows.Forms.Button
        Me.btnAddAll = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.AvailableMenuBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.AllowedMenuBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.AppHeaderControl.SuspendLayout()
        Me.AllowedRoleHeader.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.AvailableMenuBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AllowedMenuBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvMenu
        '
        Me.tvMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMenu.ImageIndex = 1
        Me.tvMenu.ImageList = Me.ImageList1
        Me.tvMenu.Location = New System.Drawing.Point(0, 19)
        Me.tvMenu.Name = "tvMenu"
        TreeNode6.ImageIndex = 3
        TreeNode6.Name = "Node4"
        TreeNode6.Text = "Node4"
        TreeNode7.Name = "Node3"
        TreeNode7.Text = "Node3"
        TreeNode8.Name = "Node0"
        TreeNode8.Text = "Node0"
        TreeNode9.Name = "Node1"
        TreeNode9.Text = "Node1"
        TreeNode10.Name = "Node2"
        TreeNode10.Text = "Node2"
        Me.tvMenu.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode8, TreeNode9, TreeNode10})
        Me.tvMenu.SelectedImageIndex = 0
        Me.tvMenu.Size = New System.Drawing.Size(313, 519)
        Me.tvMenu.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "form.ico")
        Me.ImageList1.Images.SetKeyName(1, "formlocked.ico")
        '
        'tvSelected
        '
        Me.tvSelected.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvSelected.ImageIndex = 0
        Me.tvSelected.ImageList = Me.ImageList1
        Me.tvSelected.Location = New System.Drawing.Point(0, 19)
        Me.tvSelected.Name = "tvSelected"
        Me.tvSelected.SelectedImageIndex = 0
        Me.tvSelected.Size = New System.Drawing.Size(313, 519)
        Me.tvSelected.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.LayoutType = Obtaza.Windows.Forms.ButtonPanelLayoutType.SaveCancelClose
        Me.Panel1.Location = New System.Drawing.Point(0, 538)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(734, 41)
        Me.Panel1.TabIndex = 15
        '
        'AppHeaderControl
        '
        Me.AppHeaderControl.Controls.Add(Me.tvMenu)
        Me.AppHeaderControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.AppHeaderControl.HeaderFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.AppHeaderControl.HeaderStyle = TD.Eyefinder.HeaderStyle.Standard
        Me.AppHeaderControl.Location = New System.Drawing.Point(0, 0)
        Me.AppHeaderControl.Name = "AppHeaderControl"
        Me.AppHeaderControl.Size = New System.Drawing.Size(313, 538)
        Me.AppHeaderControl.TabIndex = 16
        Me.AppHeaderControl.Text = "Application Features"
        '
        'AllowedRoleHeader
        '
        Me.AllowedRoleHeader.Controls.Add(Me.tvSelected)
        Me.AllowedRoleHeader.Dock = System.Windows.Forms.DockStyle.Right
        Me.AllowedRoleHeader.HeaderFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.AllowedRoleHeader.HeaderStyle = TD.Eyefinder.HeaderStyle.Standard
        Me.AllowedRoleHeader.Location = New System.Drawing.Point(421, 0)
        Me.AllowedRoleHeader.Name = "AllowedRoleHeader"
        Me.AllowedRoleHeader.Size = New System.Drawing.Size(313, 538)
        Me.AllowedRoleHeader.TabIndex = 17
        Me.AllowedRoleHeader.Text = "Allowed for Role {0}"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnRemoveAll)
        Me.Panel2.Controls.Add(Me.btnAddAll)
        Me.Panel2.Controls.Add(Me.btnRemove)
        Me.Panel2.Controls.Add(Me.btnAdd)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(313, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(108, 538)
        Me.Panel2.TabIndex = 18
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Location = New System.Drawing.Point(9, 281)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(92, 23)
        Me.btnRemoveAll.TabIndex = 14
        Me.btnRemoveAll.Text = "<- Remove All"
        Me.btnRemoveAll.UseVisualStyleBackColor = True
        '
        'btnAddAll
        '
        Me.btnAddAll.Location = New System.Drawing.Point(8, 188)
        Me.btnAddAll.Name = "btnAddAll"
        Me.btnAddAll.Size = New System.Drawing.Size(93, 23)
        Me.btnAddAll.TabIndex = 13
        Me.btnAddAll.Text = "Add All ->"
        Me.btnAddAll.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(9, 252)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(92, 23)
        Me.btnRemove.TabIndex = 12
        Me.btnRemove.Text = "<- Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(6, 159)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(94, 23)
        Me.btnAdd.TabIndex = 11
        Me.btnAdd.Text = "Add ->"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'ManageMenuForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 579)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.AllowedRoleHeader)
        Me.Controls.Add(Me.AppHeaderControl)
        Me.Controls.Add(Me.Panel1)
        Me.MinimumSize = New System.Drawing.Size(637, 449)
        Me.Name = "ManageMenuForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manage Feature Access"
        Me.AppHeaderControl.ResumeLayout(False)
        Me.AllowedRoleHeader.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.AvailableMenuBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AllowedMenuBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AvailableMenuBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents AllowedMenuBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents tvMenu As System.Windows.Forms.TreeView
    Friend WithEvents tvSelected As System.Windows.Forms.TreeView
    Friend WithEvents Panel1 As Obtaza.Windows.Forms.ButtonPanel
    Friend WithEvents AppHeaderControl As TD.Eyefinder.HeaderControl
    Friend WithEvents AllowedRoleHeader As TD.Eyefinder.HeaderControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents btnAddAll As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
End Namespace
