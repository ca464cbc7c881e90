Imports Obtaza
Namespace Global.IXREREX
Partial Class DBConnectForm
    Inherits Obtaza.Windows.Forms.BaseForm

    'Form overrides dispose to clean up the component list.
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
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBConnectForm))
        Me.databasePathButtonEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.labelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.passwordTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.labelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.connectButton = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.databasePathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.passwordTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'databasePathButtonEdit
        '
        Me.databasePathButtonEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.databasePathButtonEdit.Location = New System.Drawing.Point(71, 14)
        Me.databasePathButtonEdit.Name = "databasePathButtonEdit"
        Me.databasePathButtonEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.databasePathButtonEdit.Size = New System.Drawing.Size(267, 20)
        Me.databasePathButtonEdit.TabIndex = 1
        '
        'labelControl1
        '
        Me.labelControl1.Location = New System.Drawing.Point(12, 17)
        Me.labelControl1.Name = "labelControl1"
        Me.labelControl1.Size = New System.Drawing.Size(53, 13)
        Me.labelControl1.TabIndex = 0
        Me.labelControl1.Text = "Database :"
        '
        'passwordTextEdit
        '
        Me.passwordTextEdit.Location = New System.Drawing.Point(71, 40)
        Me.passwordTextEdit.Name = "passwordTextEdit"
        Me.passwordTextEdit.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(63)
        Me.passwordTextEdit.Size = New System.Drawing.Size(100, 20)
        Me.passwordTextEdit.TabIndex = 3
        '
        'labelControl2
        '
        Me.labelControl2.Location = New System.Drawing.Point(12, 43)
        Me.labelControl2.Name = "labelControl2"
        Me.labelControl2.Size = New System.Drawing.Size(53, 13)
        Me.labelControl2.TabIndex = 2
        Me.labelControl2.Text = "Password :"
        '
        'connectButton
        '
        Me.connectButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.connectButton.Location = New System.Drawing.Point(263, 85)
        Me.connectButton.Name = "connectButton"
        Me.connectButton.Size = New System.Drawing.Size(75, 23)
        Me.connectButton.TabIndex = 4
        Me.connectButton.Text = "Connect"
        AddHandler Me.connectButton.Click, AddressOf Me.connectButton_Click
        '
        'DBConnectForm
        '
        Me.AcceptButton = Me.connectButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 120)
        Me.Controls.Add(Me.connectButton)
        Me.Controls.Add(Me.labelControl2)
        Me.Controls.Add(Me.passwordTextEdit)
        Me.Controls.Add(Me.labelControl1)
        Me.Controls.Add(Me.databasePathButtonEdit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DBConnectForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DBConnectForm"
        CType(Me.databasePathButtonEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.passwordTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private databasePathButtonEdit As DevExpress.XtraEditors.ButtonEdit
    Private labelControl1 As DevExpress.XtraEditors.LabelControl
    Private passwordTextEdit As DevExpress.XtraEditors.TextEdit
    Private labelControl2 As DevExpress.XtraEditors.LabelControl
    Private connectButton As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
