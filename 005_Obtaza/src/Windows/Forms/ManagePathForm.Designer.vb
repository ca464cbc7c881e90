Namespace Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManagePathForm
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.DefaultPathsUserControl1 = New Obtaza.Windows.Forms.DefaultPathsUserControl
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(11, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(590, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 406)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(679, 32)
        Me.Panel1.TabIndex = 16
        '
        'DefaultPathsUserControl1
        '
        Me.DefaultPathsUserControl1.ArchivePath = ""
        Me.DefaultPathsUserControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.DefaultPathsUserControl1.EnableArchivePath = True
        Me.DefaultPathsUserControl1.EnableErrorPath = True
        Me.DefaultPathsUserControl1.EnableExportPath = True
        Me.DefaultPathsUserControl1.EnableImportPath = True
        Me.DefaultPathsUserControl1.EnableLogPath = True
        Me.DefaultPathsUserControl1.EnableOutputPath = True
        Me.DefaultPathsUserControl1.EnableReportPath = True
        Me.DefaultPathsUserControl1.ErrorPath = ""
        Me.DefaultPathsUserControl1.ExportPath = ""
        Me.DefaultPathsUserControl1.ImportPath = ""
        Me.DefaultPathsUserControl1.Location = New System.Drawing.Point(0, 0)
        Me.DefaultPathsUserControl1.LogPath = ""
        Me.DefaultPathsUserControl1.Name = "DefaultPathsUserControl1"
        Me.DefaultPathsUserControl1.OutputPath = ""
        Me.DefaultPathsUserControl1.ReportPath = ""
        Me.DefaultPathsUserControl1.Size = New System.Drawing.Size(679, 408)
        Me.DefaultPathsUserControl1.TabIndex = 17
        '
        'ManagePathForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(679, 438)
        Me.Controls.Add(Me.DefaultPathsUserControl1)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ManagePathForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Default Locations"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DefaultPathsUserControl1 As Obtaza.Windows.Forms.DefaultPathsUserControl
End Class
End Namespace
