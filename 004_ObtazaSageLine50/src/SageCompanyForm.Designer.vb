<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SageCompanyForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SageCompanyForm))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.lstCompany = New System.Windows.Forms.ListView
        Me.colCompany = New System.Windows.Forms.ColumnHeader
        Me.colPath = New System.Windows.Forms.ColumnHeader
        Me.lblDescr = New System.Windows.Forms.Label
        Me.topPanel = New System.Windows.Forms.Panel
        Me.bottomPanel = New System.Windows.Forms.Panel
        Me.topPanel.SuspendLayout()
        Me.bottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(532, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(613, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'lstCompany
        '
        Me.lstCompany.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCompany, Me.colPath})
        Me.lstCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCompany.FullRowSelect = True
        Me.lstCompany.HideSelection = False
        Me.lstCompany.Location = New System.Drawing.Point(0, 26)
        Me.lstCompany.MultiSelect = False
        Me.lstCompany.Name = "lstCompany"
        Me.lstCompany.Size = New System.Drawing.Size(693, 263)
        Me.lstCompany.TabIndex = 1
        Me.lstCompany.UseCompatibleStateImageBehavior = False
        Me.lstCompany.View = System.Windows.Forms.View.Details
        '
        'colCompany
        '
        Me.colCompany.Text = "Company Name"
        Me.colCompany.Width = 201
        '
        'colPath
        '
        Me.colPath.Text = "Company Path"
        Me.colPath.Width = 466
        '
        'lblDescr
        '
        Me.lblDescr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescr.Location = New System.Drawing.Point(5, 6)
        Me.lblDescr.Name = "lblDescr"
        Me.lblDescr.Size = New System.Drawing.Size(688, 17)
        Me.lblDescr.TabIndex = 0
        Me.lblDescr.Text = "Select Sage Company you wish to Login To"
        '
        'topPanel
        '
        Me.topPanel.Controls.Add(Me.lblDescr)
        Me.topPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.topPanel.Location = New System.Drawing.Point(0, 0)
        Me.topPanel.Name = "topPanel"
        Me.topPanel.Padding = New System.Windows.Forms.Padding(5, 6, 0, 3)
        Me.topPanel.Size = New System.Drawing.Size(693, 26)
        Me.topPanel.TabIndex = 0
        '
        'bottomPanel
        '
        Me.bottomPanel.Controls.Add(Me.btnOk)
        Me.bottomPanel.Controls.Add(Me.btnCancel)
        Me.bottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bottomPanel.Location = New System.Drawing.Point(0, 289)
        Me.bottomPanel.Name = "bottomPanel"
        Me.bottomPanel.Size = New System.Drawing.Size(693, 30)
        Me.bottomPanel.TabIndex = 2
        '
        'SageCompanyForm
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(693, 319)
        Me.Controls.Add(Me.lstCompany)
        Me.Controls.Add(Me.bottomPanel)
        Me.Controls.Add(Me.topPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SageCompanyForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sage Company List"
        Me.topPanel.ResumeLayout(False)
        Me.bottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lstCompany As System.Windows.Forms.ListView
    Friend WithEvents colCompany As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblDescr As System.Windows.Forms.Label
    Friend WithEvents topPanel As System.Windows.Forms.Panel
    Friend WithEvents bottomPanel As System.Windows.Forms.Panel
End Class
