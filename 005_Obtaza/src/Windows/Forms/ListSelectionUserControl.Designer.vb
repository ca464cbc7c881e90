Namespace Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListSelectionUserControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.AvailableListBox = New System.Windows.Forms.ListBox
        Me.SelectedListBox = New System.Windows.Forms.ListBox
        Me.btnRemoveAll = New System.Windows.Forms.Button
        Me.btnAddAll = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.AvailableListItemCollectionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SelectedListItemCollectionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ButtonPanel = New System.Windows.Forms.Panel
        Me.LeftPanel = New System.Windows.Forms.Panel
        Me.AvailableLabel = New System.Windows.Forms.Label
        Me.RightPanel = New System.Windows.Forms.Panel
        Me.SelectedLabel = New System.Windows.Forms.Label
        CType(Me.AvailableListItemCollectionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectedListItemCollectionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonPanel.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'AvailableListBox
        '
        Me.AvailableListBox.DataSource = Me.AvailableListItemCollectionBindingSource
        Me.AvailableListBox.DisplayMember = "ItemText"
        Me.AvailableListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AvailableListBox.FormattingEnabled = True
        Me.AvailableListBox.Location = New System.Drawing.Point(0, 25)
        Me.AvailableListBox.Name = "AvailableListBox"
        Me.AvailableListBox.Size = New System.Drawing.Size(307, 355)
        Me.AvailableListBox.TabIndex = 5
        Me.AvailableListBox.ValueMember = "ItemKey"
        '
        'SelectedListBox
        '
        Me.SelectedListBox.DataSource = Me.SelectedListItemCollectionBindingSource
        Me.SelectedListBox.DisplayMember = "ItemText"
        Me.SelectedListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectedListBox.FormattingEnabled = True
        Me.SelectedListBox.Location = New System.Drawing.Point(0, 25)
        Me.SelectedListBox.Name = "SelectedListBox"
        Me.SelectedListBox.Size = New System.Drawing.Size(307, 355)
        Me.SelectedListBox.TabIndex = 6
        Me.SelectedListBox.ValueMember = "ItemKey"
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Location = New System.Drawing.Point(6, 240)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(94, 23)
        Me.btnRemoveAll.TabIndex = 14
        Me.btnRemoveAll.Text = "<- Remove All"
        Me.btnRemoveAll.UseVisualStyleBackColor = True
        '
        'btnAddAll
        '
        Me.btnAddAll.Location = New System.Drawing.Point(6, 211)
        Me.btnAddAll.Name = "btnAddAll"
        Me.btnAddAll.Size = New System.Drawing.Size(94, 23)
        Me.btnAddAll.TabIndex = 13
        Me.btnAddAll.Text = "Add All ->"
        Me.btnAddAll.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(6, 144)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(94, 23)
        Me.btnRemove.TabIndex = 12
        Me.btnRemove.Text = "<- Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(6, 115)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(94, 23)
        Me.btnAdd.TabIndex = 11
        Me.btnAdd.Text = "Add ->"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'AvailableListItemCollectionBindingSource
        '
        Me.AvailableListItemCollectionBindingSource.DataSource = GetType(Obtaza.CodeBase.ListItemCollection)
        '
        'SelectedListItemCollectionBindingSource
        '
        Me.SelectedListItemCollectionBindingSource.DataSource = GetType(Obtaza.CodeBase.ListItemCollection)
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.btnAdd)
        Me.ButtonPanel.Controls.Add(Me.btnRemoveAll)
        Me.ButtonPanel.Controls.Add(Me.btnRemove)
        Me.ButtonPanel.Controls.Add(Me.btnAddAll)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPanel.Location = New System.Drawing.Point(307, 0)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(108, 380)
        Me.ButtonPanel.TabIndex = 15
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.AvailableListBox)
        Me.LeftPanel.Controls.Add(Me.AvailableLabel)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Size = New System.Drawing.Size(307, 380)
        Me.LeftPanel.TabIndex = 16
        '
        'AvailableLabel
        '
        Me.AvailableLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AvailableLabel.Location = New System.Drawing.Point(0, 0)
        Me.AvailableLabel.Name = "AvailableLabel"
        Me.AvailableLabel.Size = New System.Drawing.Size(307, 25)
        Me.AvailableLabel.TabIndex = 1
        Me.AvailableLabel.Text = "Available Values"
        Me.AvailableLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RightPanel
        '
        Me.RightPanel.Controls.Add(Me.SelectedListBox)
        Me.RightPanel.Controls.Add(Me.SelectedLabel)
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightPanel.Location = New System.Drawing.Point(415, 0)
        Me.RightPanel.Name = "RightPanel"
        Me.RightPanel.Size = New System.Drawing.Size(307, 380)
        Me.RightPanel.TabIndex = 17
        '
        'SelectedLabel
        '
        Me.SelectedLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SelectedLabel.Location = New System.Drawing.Point(0, 0)
        Me.SelectedLabel.Name = "SelectedLabel"
        Me.SelectedLabel.Size = New System.Drawing.Size(307, 25)
        Me.SelectedLabel.TabIndex = 2
        Me.SelectedLabel.Text = "Selected Values"
        Me.SelectedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListSelectionUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.RightPanel)
        Me.Controls.Add(Me.LeftPanel)
        Me.Name = "ListSelectionUserControl"
        Me.Size = New System.Drawing.Size(722, 380)
        CType(Me.AvailableListItemCollectionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelectedListItemCollectionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonPanel.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents btnAddAll As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents AvailableListItemCollectionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SelectedListItemCollectionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents AvailableLabel As System.Windows.Forms.Label
    Friend WithEvents SelectedLabel As System.Windows.Forms.Label
    Public WithEvents LeftPanel As System.Windows.Forms.Panel
    Public WithEvents RightPanel As System.Windows.Forms.Panel
    Public WithEvents AvailableListBox As System.Windows.Forms.ListBox
    Public WithEvents SelectedListBox As System.Windows.Forms.ListBox
End Class
End Namespace
