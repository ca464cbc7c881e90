<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AcceptLicenseAgreementForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AcceptLicenseAgreementForm))
        Me.licenseAgreementTextBox = New System.Windows.Forms.RichTextBox
        Me.agreeButton = New System.Windows.Forms.Button
        Me.denyButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'licenseAgreementTextBox
        '
        Me.licenseAgreementTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.licenseAgreementTextBox.BackColor = System.Drawing.Color.White
        Me.licenseAgreementTextBox.Location = New System.Drawing.Point(6, 12)
        Me.licenseAgreementTextBox.Name = "licenseAgreementTextBox"
        Me.licenseAgreementTextBox.ReadOnly = True
        Me.licenseAgreementTextBox.Size = New System.Drawing.Size(672, 465)
        Me.licenseAgreementTextBox.TabIndex = 1
        Me.licenseAgreementTextBox.Text = ""
        '
        'agreeButton
        '
        Me.agreeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.agreeButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.agreeButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.agreeButton.Location = New System.Drawing.Point(6, 483)
        Me.agreeButton.Name = "agreeButton"
        Me.agreeButton.Size = New System.Drawing.Size(92, 23)
        Me.agreeButton.TabIndex = 2
        Me.agreeButton.Text = "I Agree"
        '
        'denyButton
        '
        Me.denyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.denyButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.denyButton.Location = New System.Drawing.Point(579, 483)
        Me.denyButton.Name = "denyButton"
        Me.denyButton.Size = New System.Drawing.Size(99, 23)
        Me.denyButton.TabIndex = 3
        Me.denyButton.Text = "I do NOT Agree"
        '
        'AcceptLicenseAgreementForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 512)
        Me.Controls.Add(Me.denyButton)
        Me.Controls.Add(Me.agreeButton)
        Me.Controls.Add(Me.licenseAgreementTextBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AcceptLicenseAgreementForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Accept License Agreement"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents licenseAgreementTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents agreeButton As System.Windows.Forms.Button
    Friend WithEvents denyButton As System.Windows.Forms.Button
End Class
