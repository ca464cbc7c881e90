Namespace Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressForm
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
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblProgTitle = New System.Windows.Forms.Label
        Me.lblProgStepDesc = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(4, 48)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(356, 18)
        Me.ProgressBar1.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.AppStarting
        Me.btnCancel.Location = New System.Drawing.Point(271, 75)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblProgTitle
        '
        Me.lblProgTitle.AutoSize = True
        Me.lblProgTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgTitle.Location = New System.Drawing.Point(3, 7)
        Me.lblProgTitle.Name = "lblProgTitle"
        Me.lblProgTitle.Size = New System.Drawing.Size(89, 13)
        Me.lblProgTitle.TabIndex = 3
        Me.lblProgTitle.Text = "Progress Title."
        '
        'lblProgStepDesc
        '
        Me.lblProgStepDesc.AutoSize = True
        Me.lblProgStepDesc.Location = New System.Drawing.Point(3, 30)
        Me.lblProgStepDesc.Name = "lblProgStepDesc"
        Me.lblProgStepDesc.Size = New System.Drawing.Size(129, 13)
        Me.lblProgStepDesc.TabIndex = 4
        Me.lblProgStepDesc.Text = "Step Progress Description"
        '
        'ProgressForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(364, 115)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblProgTitle)
        Me.Controls.Add(Me.lblProgStepDesc)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnCancel)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProgressForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Processing..."
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblProgTitle As System.Windows.Forms.Label
    Friend WithEvents lblProgStepDesc As System.Windows.Forms.Label
End Class
End Namespace
