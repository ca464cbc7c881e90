Namespace Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContentBaseControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents HeaderControl1 As TD.Eyefinder.HeaderControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HeaderControl1 = New TD.Eyefinder.HeaderControl
        Me.SuspendLayout()
        '
        'HeaderControl1
        '
        Me.HeaderControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderControl1.HeaderFont = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderControl1.Location = New System.Drawing.Point(0, 0)
        Me.HeaderControl1.Name = "HeaderControl1"
        Me.HeaderControl1.Size = New System.Drawing.Size(335, 274)
        Me.HeaderControl1.TabIndex = 2
        Me.HeaderControl1.Text = "Title"
        '
        'ContentBaseControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.HeaderControl1)
        Me.Name = "ContentBaseControl"
        Me.Size = New System.Drawing.Size(335, 274)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
