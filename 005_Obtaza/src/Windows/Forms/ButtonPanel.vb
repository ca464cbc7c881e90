' Provides a bottom-docked strip holding Save, Cancel, Close and OK buttons and shows the subset
' chosen by the layout type. Changing the layout empties the panel, re-adds only that layout's
' buttons, and runs the size-changed handler to place them. The same handler re-places them on
' every resize. The four buttons are created once with the panel and reused across layout changes,
' so their constructor settings carry over.
Option Strict On
Option Explicit On

Imports Obtaza.Windows.Forms
Namespace Windows.Forms

    Public Class ButtonPanel
        Inherits System.Windows.Forms.Panel

        Private _layoutType As ButtonPanelLayoutType = ButtonPanelLayoutType.CloseOnly
        Private OKButton As New Button
        Private CancelButton As New Button
        Private CloseButton As New Button
        Private SaveButton As New Button

        Public Sub New()
            MyBase.New()
            'Layout Initialization
            CloseButton.Type = ButtonType.Close : CloseButton.Name = "btnClose"
            CloseButton.Text = "Close" : CloseButton.Size = New System.Drawing.Size(75, 23)
            CloseButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
            ' Close and Cancel skip validation, so they can be pressed while another control holds
            ' input that fails validation.
            CloseButton.CausesValidation = False
            SaveButton.Type = ButtonType.Save : SaveButton.Name = "btnSave"
            SaveButton.Text = "Save" : SaveButton.Size = New System.Drawing.Size(75, 23)
            ' Save is fixed near the left edge; in the SaveCancelClose layout, Cancel's position
            ' is derived from it.
            SaveButton.Location = New System.Drawing.Point(7, 6)
            SaveButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
            OKButton.Type = ButtonType.Ok : OKButton.Name = "btnOk"
            OKButton.Text = "Ok" : OKButton.Size = New System.Drawing.Size(75, 23)
            OKButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or _
                                    System.Windows.Forms.AnchorStyles.Left
            CancelButton.Type = ButtonType.Cancel : CancelButton.Name = "btnCancel"
            CancelButton.Text = "Cancel" : CancelButton.Size = New System.Drawing.Size(75, 23)
            CancelButton.CausesValidation = False
            'Control Initialization
            Me.Size = New Drawing.Size(608, 40)
            Me.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.BackColor = System.Drawing.SystemColors.Control
            ' Assigning through the property rather than the field runs InitializeLayout, so Close
            ' is added and placed against the 608-pixel width set just above.
            Me.LayoutType = ButtonPanelLayoutType.CloseOnly
        End Sub

        Public Property LayoutType() As ButtonPanelLayoutType
            Get
                Return _layoutType
            End Get
            Set(ByVal value As ButtonPanelLayoutType)
                _layoutType = value
                InitializeLayout()
            End Set
        End Property

        ' ** Method that Initializes the Layout for the Buttons in the Panel
        ' ** Based on the selected Layout Type
        Private Sub InitializeLayout()
            ' Clearing detaches every button so the previous layout's buttons don't remain; the
            ' new layout's buttons are re-added below.
            Me.Controls.Clear()
            SaveButton.Visible = False : CloseButton.Visible = False
            CancelButton.Visible = False : OKButton.Visible = False
            ' Reset each time because OkCancel gives Cancel a bottom-right anchor that would
            ' otherwise carry into SaveCancelClose.
            CancelButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom
            If _layoutType = ButtonPanelLayoutType.OkCancel Then
                OKButton.Visible = True : CancelButton.Visible = True
                CancelButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or _
                                            System.Windows.Forms.AnchorStyles.Right
                ' Cancel takes the right-hand slot that Close held after the last size change;
                ' later resizes keep it there through its bottom-right anchor, since the size
                ' handler does not move Cancel in this layout.
                CancelButton.Location = CloseButton.Location
                Me.Controls.Add(OKButton) : Me.Controls.Add(CancelButton)
            ElseIf _layoutType = ButtonPanelLayoutType.CloseOnly Then
                CloseButton.Visible = True
                Me.Controls.Add(CloseButton)
            ElseIf _layoutType = ButtonPanelLayoutType.SaveCancelClose Then
                SaveButton.Visible = True : CloseButton.Visible = True : CancelButton.Visible = True
                Me.Controls.Add(SaveButton) : Me.Controls.Add(CancelButton) : Me.Controls.Add(CloseButton)
            End If : ButtonPanel_SizeChanged(Me, New EventArgs)
        End Sub

        ' ** Event Handler to Arrange the Layout When the Size Changes
        Private Sub ButtonPanel_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
            ' Only the buttons named in each branch are moved; any other visible button keeps its
            ' earlier location and follows the panel through its anchor.
            If _layoutType = ButtonPanelLayoutType.OkCancel Then
                ' OK is placed 5 px left of Close's slot at the new width; at width 608, Close sits
                ' at 608 - 75 - 5 = 528 and OK at 448.
                CloseButton.Location = New System.Drawing.Point(Me.Width - CloseButton.Width - 5, 6)
                OKButton.Location = New System.Drawing.Point(CloseButton.Location.X - OKButton.Width - 5, 6)
            ElseIf _layoutType = ButtonPanelLayoutType.CloseOnly Then
                CloseButton.Location = New System.Drawing.Point(Me.Width - CloseButton.Width - 5, 6)
            ElseIf _layoutType = ButtonPanelLayoutType.SaveCancelClose Then
                ' Cancel sits 5 px right of Save: with Save at x 7 and width 75, Cancel lands at
                ' 87.
                CancelButton.Location = New System.Drawing.Point(SaveButton.Location.X + SaveButton.Width + 5, 6)
            End If
        End Sub
    End Class
End Namespace
