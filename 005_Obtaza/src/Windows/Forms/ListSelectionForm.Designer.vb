Imports Obtaza.WinForms
Namespace Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListSelectionForm
    Inherits BaseForm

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
        Me.Panel1 = New Obtaza.Windows.Forms.ButtonPanel
        Me.listSelectionControl = New Obtaza.Windows.Forms.ListSelectionUserControl
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.LayoutType = Obtaza.Windows.Forms.ButtonPanelLayoutType.SaveCancelClose
        Me.Panel1.Location = New System.Drawing.Point(0, 405)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(722, 41)
        Me.Panel1.TabIndex = 1
        '
        'listSelectionControl
        '
        Me.listSelectionControl.AvailableListTitle = "Available Values"
        Me.listSelectionControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listSelectionControl.Location = New System.Drawing.Point(0, 0)
        Me.listSelectionControl.Name = "listSelectionControl"
        Me.listSelectionControl.SelectedListTitle = "Selected Values"
        Me.listSelectionControl.Size = New System.Drawing.Size(722, 405)
        Me.listSelectionControl.TabIndex = 0
        '
        'ListSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(722, 446)
        Me.Controls.Add(Me.listSelectionControl)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ListSelectionForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "List Selection"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Obtaza.Windows.Forms.ButtonPanel
    Friend WithEvents listSelectionControl As Obtaza.Windows.Forms.ListSelectionUserControl
End Class
End Namespace
