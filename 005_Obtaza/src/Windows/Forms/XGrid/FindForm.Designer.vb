Namespace Windows.Forms.XGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FindForm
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FindForm))
    Me.cboColumns = New System.Windows.Forms.ComboBox()
    Me.chkMatchWholeWord = New System.Windows.Forms.CheckBox()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.chkMatchCase = New System.Windows.Forms.CheckBox()
    Me.btnFind = New System.Windows.Forms.Button()
    Me.txtFindWhat = New System.Windows.Forms.TextBox()
    Me.Label16 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.lblMessage = New System.Windows.Forms.Label()
    Me.lblProgress = New System.Windows.Forms.Label()
    Me.btnReset = New System.Windows.Forms.Button()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'cboColumns
    '
    Me.cboColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cboColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboColumns.FormattingEnabled = True
    Me.cboColumns.Location = New System.Drawing.Point(7, 65)
    Me.cboColumns.Name = "cboColumns"
    Me.cboColumns.Size = New System.Drawing.Size(278, 21)
    Me.cboColumns.TabIndex = 1
    '
    'chkMatchWholeWord
    '
    Me.chkMatchWholeWord.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.chkMatchWholeWord.AutoSize = True
    Me.chkMatchWholeWord.Location = New System.Drawing.Point(9, 17)
    Me.chkMatchWholeWord.Name = "chkMatchWholeWord"
    Me.chkMatchWholeWord.Size = New System.Drawing.Size(113, 17)
    Me.chkMatchWholeWord.TabIndex = 0
    Me.chkMatchWholeWord.Text = "Match whole word"
    Me.chkMatchWholeWord.UseVisualStyleBackColor = True
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.chkMatchCase)
    Me.GroupBox1.Controls.Add(Me.chkMatchWholeWord)
    Me.GroupBox1.Location = New System.Drawing.Point(5, 91)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(284, 57)
    Me.GroupBox1.TabIndex = 2
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Find options"
    '
    'chkMatchCase
    '
    Me.chkMatchCase.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.chkMatchCase.AutoSize = True
    Me.chkMatchCase.Location = New System.Drawing.Point(9, 37)
    Me.chkMatchCase.Name = "chkMatchCase"
    Me.chkMatchCase.Size = New System.Drawing.Size(82, 17)
    Me.chkMatchCase.TabIndex = 1
    Me.chkMatchCase.Text = "Match case"
    Me.chkMatchCase.UseVisualStyleBackColor = True
    '
    'btnFind
    '
    Me.btnFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnFind.Location = New System.Drawing.Point(227, 176)
    Me.btnFind.Name = "btnFind"
    Me.btnFind.Size = New System.Drawing.Size(62, 23)
    Me.btnFind.TabIndex = 3
    Me.btnFind.Text = "Find"
    Me.btnFind.UseVisualStyleBackColor = True
    '
    'txtFindWhat
    '
    Me.txtFindWhat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtFindWhat.Location = New System.Drawing.Point(7, 26)
    Me.txtFindWhat.Name = "txtFindWhat"
    Me.txtFindWhat.Size = New System.Drawing.Size(279, 20)
    Me.txtFindWhat.TabIndex = 0
    '
    'Label16
    '
    Me.Label16.AutoSize = True
    Me.Label16.Location = New System.Drawing.Point(5, 49)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(45, 13)
    Me.Label16.TabIndex = 15
    Me.Label16.Text = "Look in:"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(5, 10)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(56, 13)
    Me.Label1.TabIndex = 13
    Me.Label1.Text = "Find what:"
    '
    'lblMessage
    '
    Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblMessage.ForeColor = System.Drawing.Color.Red
    Me.lblMessage.Image = CType(resources.GetObject("lblMessage.Image"), System.Drawing.Image)
    Me.lblMessage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.lblMessage.Location = New System.Drawing.Point(11, 146)
    Me.lblMessage.Name = "lblMessage"
    Me.lblMessage.Size = New System.Drawing.Size(188, 22)
    Me.lblMessage.TabIndex = 16
    Me.lblMessage.Text = "No further entries found"
    Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblProgress
    '
    Me.lblProgress.AutoSize = True
    Me.lblProgress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblProgress.ForeColor = System.Drawing.Color.Gray
    Me.lblProgress.Location = New System.Drawing.Point(92, 152)
    Me.lblProgress.Name = "lblProgress"
    Me.lblProgress.Size = New System.Drawing.Size(120, 13)
    Me.lblProgress.TabIndex = 17
    Me.lblProgress.Text = "Value found in row 0"
    '
    'btnReset
    '
    Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnReset.Location = New System.Drawing.Point(7, 176)
    Me.btnReset.Name = "btnReset"
    Me.btnReset.Size = New System.Drawing.Size(62, 23)
    Me.btnReset.TabIndex = 0
    Me.btnReset.Text = "Reset"
    Me.btnReset.UseVisualStyleBackColor = True
    '
    'FindForm
    '
    Me.AcceptButton = Me.btnFind
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(305, 204)
    Me.Controls.Add(Me.btnReset)
    Me.Controls.Add(Me.lblProgress)
    Me.Controls.Add(Me.cboColumns)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.btnFind)
    Me.Controls.Add(Me.txtFindWhat)
    Me.Controls.Add(Me.Label16)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.lblMessage)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Name = "FindForm"
    Me.Text = "Find "
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents cboColumns As System.Windows.Forms.ComboBox
  Friend WithEvents chkMatchWholeWord As System.Windows.Forms.CheckBox
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents chkMatchCase As System.Windows.Forms.CheckBox
  Friend WithEvents btnFind As System.Windows.Forms.Button
  Friend WithEvents txtFindWhat As System.Windows.Forms.TextBox
  Friend WithEvents Label16 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents lblMessage As System.Windows.Forms.Label
  Friend WithEvents lblProgress As System.Windows.Forms.Label
  Friend WithEvents btnReset As System.Windows.Forms.Button

End Class
End Namespace
