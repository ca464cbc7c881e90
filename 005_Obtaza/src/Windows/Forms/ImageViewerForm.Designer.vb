Imports Obtaza.WinForms
Namespace Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageViewerForm
    Inherits BaseForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageViewerForm))
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip
        Me.toolOpen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.toolSave = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolPrint = New System.Windows.Forms.ToolStripButton
        Me.toolZoomIn = New System.Windows.Forms.ToolStripButton
        Me.toolZoomOut = New System.Windows.Forms.ToolStripButton
        Me.toolRotateRight = New System.Windows.Forms.ToolStripButton
        Me.toolRotateLeft = New System.Windows.Forms.ToolStripButton
        Me.toolActualImage = New System.Windows.Forms.ToolStripButton
        Me.toolStretch = New System.Windows.Forms.ToolStripButton
        Me.toolFittoScreen = New System.Windows.Forms.ToolStripButton
        Me.ButtonPanel1 = New Obtaza.Windows.Forms.ButtonPanel
        Me.ImageControl1 = New Obtaza.Windows.Forms.ImageControl
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.toolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolStrip1
        '
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolOpen, Me.ToolStripSeparator1, Me.toolSave, Me.toolStripSeparator, Me.HelpToolStripButton, Me.toolPrint, Me.toolZoomIn, Me.toolZoomOut, Me.toolRotateRight, Me.toolRotateLeft, Me.toolActualImage, Me.toolStretch, Me.toolFittoScreen})
        Me.toolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.Size = New System.Drawing.Size(789, 25)
        Me.toolStrip1.TabIndex = 0
        Me.toolStrip1.Text = "Stretch to Fit"
        '
        'toolOpen
        '
        Me.toolOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolOpen.Image = CType(resources.GetObject("toolOpen.Image"), System.Drawing.Image)
        Me.toolOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolOpen.Name = "toolOpen"
        Me.toolOpen.Size = New System.Drawing.Size(23, 22)
        Me.toolOpen.Text = "&Open an image file"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'toolSave
        '
        Me.toolSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolSave.Image = CType(resources.GetObject("toolSave.Image"), System.Drawing.Image)
        Me.toolSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolSave.Name = "toolSave"
        Me.toolSave.Size = New System.Drawing.Size(23, 22)
        Me.toolSave.Text = "&Save a copy of this image"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'toolPrint
        '
        Me.toolPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolPrint.Image = CType(resources.GetObject("toolPrint.Image"), System.Drawing.Image)
        Me.toolPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolPrint.Name = "toolPrint"
        Me.toolPrint.Size = New System.Drawing.Size(23, 22)
        Me.toolPrint.Text = "&Print this image"
        '
        'toolZoomIn
        '
        Me.toolZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolZoomIn.Image = CType(resources.GetObject("toolZoomIn.Image"), System.Drawing.Image)
        Me.toolZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolZoomIn.Name = "toolZoomIn"
        Me.toolZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.toolZoomIn.Text = "Zoom In"
        '
        'toolZoomOut
        '
        Me.toolZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolZoomOut.Image = CType(resources.GetObject("toolZoomOut.Image"), System.Drawing.Image)
        Me.toolZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolZoomOut.Name = "toolZoomOut"
        Me.toolZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.toolZoomOut.Text = "Zoom Out"
        '
        'toolRotateRight
        '
        Me.toolRotateRight.Image = CType(resources.GetObject("toolRotateRight.Image"), System.Drawing.Image)
        Me.toolRotateRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolRotateRight.Name = "toolRotateRight"
        Me.toolRotateRight.Size = New System.Drawing.Size(110, 22)
        Me.toolRotateRight.Text = "Rotate Closewise"
        '
        'toolRotateLeft
        '
        Me.toolRotateLeft.Image = CType(resources.GetObject("toolRotateLeft.Image"), System.Drawing.Image)
        Me.toolRotateLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolRotateLeft.Name = "toolRotateLeft"
        Me.toolRotateLeft.Size = New System.Drawing.Size(151, 22)
        Me.toolRotateLeft.Text = "Rotate Counter Clockwise"
        '
        'toolActualImage
        '
        Me.toolActualImage.Image = CType(resources.GetObject("toolActualImage.Image"), System.Drawing.Image)
        Me.toolActualImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolActualImage.Name = "toolActualImage"
        Me.toolActualImage.Size = New System.Drawing.Size(82, 22)
        Me.toolActualImage.Text = "Actual Pixel"
        '
        'toolStretch
        '
        Me.toolStretch.Image = CType(resources.GetObject("toolStretch.Image"), System.Drawing.Image)
        Me.toolStretch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStretch.Name = "toolStretch"
        Me.toolStretch.Size = New System.Drawing.Size(88, 22)
        Me.toolStretch.Text = "Stretch to fit"
        '
        'toolFittoScreen
        '
        Me.toolFittoScreen.Image = CType(resources.GetObject("toolFittoScreen.Image"), System.Drawing.Image)
        Me.toolFittoScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolFittoScreen.Name = "toolFittoScreen"
        Me.toolFittoScreen.Size = New System.Drawing.Size(87, 22)
        Me.toolFittoScreen.Text = "Fit to screen"
        '
        'ButtonPanel1
        '
        Me.ButtonPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonPanel1.LayoutType = Obtaza.Windows.Forms.ButtonPanelLayoutType.CloseOnly
        Me.ButtonPanel1.Location = New System.Drawing.Point(0, 494)
        Me.ButtonPanel1.Name = "ButtonPanel1"
        Me.ButtonPanel1.Size = New System.Drawing.Size(789, 40)
        Me.ButtonPanel1.TabIndex = 1
        '
        'ImageControl1
        '
        Me.ImageControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImageControl1.Image = Nothing
        Me.ImageControl1.initialimage = Nothing
        Me.ImageControl1.Location = New System.Drawing.Point(0, 25)
        Me.ImageControl1.Name = "ImageControl1"
        Me.ImageControl1.Origin = New System.Drawing.Point(0, 0)
        Me.ImageControl1.PanButton = System.Windows.Forms.MouseButtons.Left
        Me.ImageControl1.PanMode = True
        Me.ImageControl1.ScrollbarsVisible = True
        Me.ImageControl1.Size = New System.Drawing.Size(789, 469)
        Me.ImageControl1.StretchImageToFit = False
        Me.ImageControl1.TabIndex = 2
        Me.ImageControl1.ZoomFactor = 1
        Me.ImageControl1.ZoomOnMouseWheel = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ImageViewerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(789, 534)
        Me.Controls.Add(Me.ImageControl1)
        Me.Controls.Add(Me.ButtonPanel1)
        Me.Controls.Add(Me.toolStrip1)
        Me.Name = "ImageViewerForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Image Viewer"
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents toolOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolRotateRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolRotateLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolActualImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStretch As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonPanel1 As Obtaza.Windows.Forms.ButtonPanel
    Friend WithEvents ImageControl1 As Obtaza.Windows.Forms.ImageControl
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents toolFittoScreen As System.Windows.Forms.ToolStripButton
End Class
End Namespace
