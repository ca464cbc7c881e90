<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewLicenseForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.serialNoLabel = New System.Windows.Forms.Label
        Me.serialNoTextBox = New System.Windows.Forms.TextBox
        Me.companyNameLabel = New System.Windows.Forms.Label
        Me.companyNameTextBox = New System.Windows.Forms.TextBox
        Me.userNameLabel = New System.Windows.Forms.Label
        Me.userNameTextBox = New System.Windows.Forms.TextBox
        Me.emailAddressLabel = New System.Windows.Forms.Label
        Me.emailAddressTextBox = New System.Windows.Forms.TextBox
        Me.okButton = New System.Windows.Forms.Button
        Me.cancelLicenseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'serialNoLabel
        '
        Me.serialNoLabel.AutoSize = True
        Me.serialNoLabel.Location = New System.Drawing.Point(12, 15)
        Me.serialNoLabel.Name = "serialNoLabel"
        Me.serialNoLabel.TabIndex = 0
        Me.serialNoLabel.Text = "License Key"
        '
        'serialNoTextBox
        '
        Me.serialNoTextBox.Location = New System.Drawing.Point(110, 12)
        Me.serialNoTextBox.Name = "serialNoTextBox"
        Me.serialNoTextBox.Size = New System.Drawing.Size(300, 20)
        Me.serialNoTextBox.TabIndex = 1
        '
        'companyNameLabel
        '
        Me.companyNameLabel.AutoSize = True
        Me.companyNameLabel.Location = New System.Drawing.Point(12, 43)
        Me.companyNameLabel.Name = "companyNameLabel"
        Me.companyNameLabel.TabIndex = 2
        Me.companyNameLabel.Text = "Company Name"
        '
        'companyNameTextBox
        '
        Me.companyNameTextBox.Location = New System.Drawing.Point(110, 40)
        Me.companyNameTextBox.Name = "companyNameTextBox"
        Me.companyNameTextBox.Size = New System.Drawing.Size(300, 20)
        Me.companyNameTextBox.TabIndex = 3
        '
        'userNameLabel
        '
        Me.userNameLabel.AutoSize = True
        Me.userNameLabel.Location = New System.Drawing.Point(12, 71)
        Me.userNameLabel.Name = "userNameLabel"
        Me.userNameLabel.TabIndex = 4
        Me.userNameLabel.Text = "User Name"
        '
        'userNameTextBox
        '
        Me.userNameTextBox.Location = New System.Drawing.Point(110, 68)
        Me.userNameTextBox.Name = "userNameTextBox"
        Me.userNameTextBox.Size = New System.Drawing.Size(300, 20)
        Me.userNameTextBox.TabIndex = 5
        '
        'emailAddressLabel
        '
        Me.emailAddressLabel.AutoSize = True
        Me.emailAddressLabel.Location = New System.Drawing.Point(12, 99)
        Me.emailAddressLabel.Name = "emailAddressLabel"
        Me.emailAddressLabel.TabIndex = 6
        Me.emailAddressLabel.Text = "E-Mail Address"
        '
        'emailAddressTextBox
        '
        Me.emailAddressTextBox.Location = New System.Drawing.Point(110, 96)
        Me.emailAddressTextBox.Name = "emailAddressTextBox"
        Me.emailAddressTextBox.Size = New System.Drawing.Size(300, 20)
        Me.emailAddressTextBox.TabIndex = 7
        '
        'okButton
        '
        Me.okButton.Location = New System.Drawing.Point(254, 126)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(75, 23)
        Me.okButton.TabIndex = 8
        Me.okButton.Text = "OK"
        '
        'cancelLicenseButton
        '
        Me.cancelLicenseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cancelLicenseButton.Location = New System.Drawing.Point(335, 126)
        Me.cancelLicenseButton.Name = "cancelLicenseButton"
        Me.cancelLicenseButton.Size = New System.Drawing.Size(75, 23)
        Me.cancelLicenseButton.TabIndex = 9
        Me.cancelLicenseButton.Text = "Cancel"
        '
        'NewLicenseForm
        '
        Me.AcceptButton = Me.okButton
        Me.CancelButton = Me.cancelLicenseButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(424, 161)
        Me.Controls.Add(Me.serialNoLabel)
        Me.Controls.Add(Me.serialNoTextBox)
        Me.Controls.Add(Me.companyNameLabel)
        Me.Controls.Add(Me.companyNameTextBox)
        Me.Controls.Add(Me.userNameLabel)
        Me.Controls.Add(Me.userNameTextBox)
        Me.Controls.Add(Me.emailAddressLabel)
        Me.Controls.Add(Me.emailAddressTextBox)
        Me.Controls.Add(Me.okButton)
        Me.Controls.Add(Me.cancelLicenseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "NewLicenseForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enter License"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents serialNoLabel As System.Windows.Forms.Label
    Friend WithEvents serialNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents companyNameLabel As System.Windows.Forms.Label
    Friend WithEvents companyNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents userNameLabel As System.Windows.Forms.Label
    Friend WithEvents userNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents emailAddressLabel As System.Windows.Forms.Label
    Friend WithEvents emailAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents cancelLicenseButton As System.Windows.Forms.Button
End Class
