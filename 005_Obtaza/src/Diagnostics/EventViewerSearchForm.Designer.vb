Namespace Diagnostics
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EventViewerSearchForm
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.chkComputer = New System.Windows.Forms.CheckBox
        Me.txtSourceValue = New System.Windows.Forms.TextBox
        Me.chkUser = New System.Windows.Forms.CheckBox
        Me.chkSource = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtCustom4Value = New System.Windows.Forms.TextBox
        Me.txtCustom3Value = New System.Windows.Forms.TextBox
        Me.txtCustom2Value = New System.Windows.Forms.TextBox
        Me.txtCustom1Value = New System.Windows.Forms.TextBox
        Me.txtComputerValue = New System.Windows.Forms.TextBox
        Me.txtUserValue = New System.Windows.Forms.TextBox
        Me.chkCustomInfo3 = New System.Windows.Forms.CheckBox
        Me.chkCustomInfo2 = New System.Windows.Forms.CheckBox
        Me.chkCustomInfo4 = New System.Windows.Forms.CheckBox
        Me.chkCustomInfo1 = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkInformation = New System.Windows.Forms.CheckBox
        Me.chkWarning = New System.Windows.Forms.CheckBox
        Me.chkError = New System.Windows.Forms.CheckBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkComputer
        '
        Me.chkComputer.AutoSize = True
        Me.chkComputer.Location = New System.Drawing.Point(11, 82)
        Me.chkComputer.Name = "chkComputer"
        Me.chkComputer.Size = New System.Drawing.Size(77, 17)
        Me.chkComputer.TabIndex = 1
        Me.chkComputer.Text = "Computer :"
        Me.chkComputer.UseVisualStyleBackColor = True
        '
        'txtSourceValue
        '
        Me.txtSourceValue.Enabled = False
        Me.txtSourceValue.Location = New System.Drawing.Point(124, 28)
        Me.txtSourceValue.Name = "txtSourceValue"
        Me.txtSourceValue.Size = New System.Drawing.Size(198, 20)
        Me.txtSourceValue.TabIndex = 2
        '
        'chkUser
        '
        Me.chkUser.AutoSize = True
        Me.chkUser.Location = New System.Drawing.Point(11, 56)
        Me.chkUser.Name = "chkUser"
        Me.chkUser.Size = New System.Drawing.Size(54, 17)
        Me.chkUser.TabIndex = 3
        Me.chkUser.Text = "User :"
        Me.chkUser.UseVisualStyleBackColor = True
        '
        'chkSource
        '
        Me.chkSource.AutoSize = True
        Me.chkSource.Location = New System.Drawing.Point(11, 30)
        Me.chkSource.Name = "chkSource"
        Me.chkSource.Size = New System.Drawing.Size(60, 17)
        Me.chkSource.TabIndex = 5
        Me.chkSource.Text = "Source"
        Me.chkSource.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCustom4Value)
        Me.GroupBox2.Controls.Add(Me.txtCustom3Value)
        Me.GroupBox2.Controls.Add(Me.txtCustom2Value)
        Me.GroupBox2.Controls.Add(Me.txtCustom1Value)
        Me.GroupBox2.Controls.Add(Me.txtComputerValue)
        Me.GroupBox2.Controls.Add(Me.txtUserValue)
        Me.GroupBox2.Controls.Add(Me.txtSourceValue)
        Me.GroupBox2.Controls.Add(Me.chkCustomInfo3)
        Me.GroupBox2.Controls.Add(Me.chkCustomInfo2)
        Me.GroupBox2.Controls.Add(Me.chkCustomInfo4)
        Me.GroupBox2.Controls.Add(Me.chkCustomInfo1)
        Me.GroupBox2.Controls.Add(Me.chkComputer)
        Me.GroupBox2.Controls.Add(Me.chkUser)
        Me.GroupBox2.Controls.Add(Me.chkSource)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(403, 219)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Look for the value in"
        '
        'txtCustom4Value
        '
        Me.txtCustom4Value.Enabled = False
        Me.txtCustom4Value.Location = New System.Drawing.Point(124, 184)
        Me.txtCustom4Value.Name = "txtCustom4Value"
        Me.txtCustom4Value.Size = New System.Drawing.Size(198, 20)
        Me.txtCustom4Value.TabIndex = 15
        '
        'txtCustom3Value
        '
        Me.txtCustom3Value.Enabled = False
        Me.txtCustom3Value.Location = New System.Drawing.Point(124, 158)
        Me.txtCustom3Value.Name = "txtCustom3Value"
        Me.txtCustom3Value.Size = New System.Drawing.Size(198, 20)
        Me.txtCustom3Value.TabIndex = 14
        '
        'txtCustom2Value
        '
        Me.txtCustom2Value.Enabled = False
        Me.txtCustom2Value.Location = New System.Drawing.Point(124, 132)
        Me.txtCustom2Value.Name = "txtCustom2Value"
        Me.txtCustom2Value.Size = New System.Drawing.Size(198, 20)
        Me.txtCustom2Value.TabIndex = 13
        '
        'txtCustom1Value
        '
        Me.txtCustom1Value.Enabled = False
        Me.txtCustom1Value.Location = New System.Drawing.Point(124, 106)
        Me.txtCustom1Value.Name = "txtCustom1Value"
        Me.txtCustom1Value.Size = New System.Drawing.Size(198, 20)
        Me.txtCustom1Value.TabIndex = 12
        '
        'txtComputerValue
        '
        Me.txtComputerValue.Enabled = False
        Me.txtComputerValue.Location = New System.Drawing.Point(124, 80)
        Me.txtComputerValue.Name = "txtComputerValue"
        Me.txtComputerValue.Size = New System.Drawing.Size(198, 20)
        Me.txtComputerValue.TabIndex = 11
        '
        'txtUserValue
        '
        Me.txtUserValue.Enabled = False
        Me.txtUserValue.Location = New System.Drawing.Point(124, 54)
        Me.txtUserValue.Name = "txtUserValue"
        Me.txtUserValue.Size = New System.Drawing.Size(198, 20)
        Me.txtUserValue.TabIndex = 10
        '
        'chkCustomInfo3
        '
        Me.chkCustomInfo3.AutoSize = True
        Me.chkCustomInfo3.Location = New System.Drawing.Point(11, 160)
        Me.chkCustomInfo3.Name = "chkCustomInfo3"
        Me.chkCustomInfo3.Size = New System.Drawing.Size(91, 17)
        Me.chkCustomInfo3.TabIndex = 9
        Me.chkCustomInfo3.Text = "Custom Info 3"
        Me.chkCustomInfo3.UseVisualStyleBackColor = True
        '
        'chkCustomInfo2
        '
        Me.chkCustomInfo2.AutoSize = True
        Me.chkCustomInfo2.Location = New System.Drawing.Point(11, 134)
        Me.chkCustomInfo2.Name = "chkCustomInfo2"
        Me.chkCustomInfo2.Size = New System.Drawing.Size(91, 17)
        Me.chkCustomInfo2.TabIndex = 8
        Me.chkCustomInfo2.Text = "Custom Info 2"
        Me.chkCustomInfo2.UseVisualStyleBackColor = True
        '
        'chkCustomInfo4
        '
        Me.chkCustomInfo4.AutoSize = True
        Me.chkCustomInfo4.Location = New System.Drawing.Point(11, 188)
        Me.chkCustomInfo4.Name = "chkCustomInfo4"
        Me.chkCustomInfo4.Size = New System.Drawing.Size(91, 17)
        Me.chkCustomInfo4.TabIndex = 7
        Me.chkCustomInfo4.Text = "Custom Info 4"
        Me.chkCustomInfo4.UseVisualStyleBackColor = True
        '
        'chkCustomInfo1
        '
        Me.chkCustomInfo1.AutoSize = True
        Me.chkCustomInfo1.Location = New System.Drawing.Point(11, 108)
        Me.chkCustomInfo1.Name = "chkCustomInfo1"
        Me.chkCustomInfo1.Size = New System.Drawing.Size(91, 17)
        Me.chkCustomInfo1.TabIndex = 6
        Me.chkCustomInfo1.Text = "Custom Info 1"
        Me.chkCustomInfo1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkInformation)
        Me.GroupBox3.Controls.Add(Me.chkWarning)
        Me.GroupBox3.Controls.Add(Me.chkError)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 237)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(403, 85)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Include the event types"
        '
        'chkInformation
        '
        Me.chkInformation.AutoSize = True
        Me.chkInformation.Checked = True
        Me.chkInformation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInformation.Location = New System.Drawing.Point(10, 61)
        Me.chkInformation.Name = "chkInformation"
        Me.chkInformation.Size = New System.Drawing.Size(78, 17)
        Me.chkInformation.TabIndex = 8
        Me.chkInformation.Text = "Information"
        Me.chkInformation.UseVisualStyleBackColor = True
        '
        'chkWarning
        '
        Me.chkWarning.AutoSize = True
        Me.chkWarning.Checked = True
        Me.chkWarning.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWarning.Location = New System.Drawing.Point(10, 40)
        Me.chkWarning.Name = "chkWarning"
        Me.chkWarning.Size = New System.Drawing.Size(66, 17)
        Me.chkWarning.TabIndex = 7
        Me.chkWarning.Text = "Warning"
        Me.chkWarning.UseVisualStyleBackColor = True
        '
        'chkError
        '
        Me.chkError.AutoSize = True
        Me.chkError.Checked = True
        Me.chkError.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkError.Location = New System.Drawing.Point(10, 19)
        Me.chkError.Name = "chkError"
        Me.chkError.Size = New System.Drawing.Size(48, 17)
        Me.chkError.TabIndex = 6
        Me.chkError.Text = "Error"
        Me.chkError.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(340, 328)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "Cancel"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(13, 328)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'EventViewerSearchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(422, 355)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EventViewerSearchForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search for events"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkComputer As System.Windows.Forms.CheckBox
    Friend WithEvents txtSourceValue As System.Windows.Forms.TextBox
    Friend WithEvents chkUser As System.Windows.Forms.CheckBox
    Friend WithEvents chkSource As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCustomInfo3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustomInfo2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustomInfo4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustomInfo1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkError As System.Windows.Forms.CheckBox
    Friend WithEvents chkInformation As System.Windows.Forms.CheckBox
    Friend WithEvents chkWarning As System.Windows.Forms.CheckBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents txtCustom4Value As System.Windows.Forms.TextBox
    Friend WithEvents txtCustom3Value As System.Windows.Forms.TextBox
    Friend WithEvents txtCustom2Value As System.Windows.Forms.TextBox
    Friend WithEvents txtCustom1Value As System.Windows.Forms.TextBox
    Friend WithEvents txtComputerValue As System.Windows.Forms.TextBox
    Friend WithEvents txtUserValue As System.Windows.Forms.TextBox
End Class
End Namespace
