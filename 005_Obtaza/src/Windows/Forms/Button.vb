' Supplies a button whose Type property stamps a preset caption, control name and anchor onto it,
' so common dialog buttons can be placed without setting each property by hand.
Option Strict On
Option Explicit On

Namespace Windows.Forms

    ' ** Standard Windows Forms Button with Special property to Set ButtonType
    ' ** Settable Name, and Text for Different ButtonTypes

    Public Class Button
        Inherits System.Windows.Forms.Button
        Private _buttonType As ButtonType = ButtonType.Standard

        Public Sub New()
            MyBase.New()
            ' The default size is 116 by 23; setting Type does not change it.
            Me.Size = New Drawing.Size(116, 23)
        End Sub

        Public Property Type() As ButtonType
            Get
                Return _buttonType
            End Get
            Set(ByVal Value As ButtonType)
                _buttonType = Value
                ' Applied on every assignment, so changing Type later overwrites any Text or Name
                ' set earlier.
                InitiliazeButtonType()
            End Set
        End Property

        Private Sub InitiliazeButtonType()
            ' The anchor is reset to top-left first, so only Close ends up anchored top-right;
            ' Standard resets the caption but leaves Name unchanged.
            Me.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left

            Select Case _buttonType
                Case ButtonType.Standard
                    Me.Text = "Button"
                Case ButtonType.Save
                    Me.Text = "Save"
                    Me.Name = "btnSave"
                Case ButtonType.Close
                    Me.Text = "Close"
                    Me.Name = "btnClose"
                    Me.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
                Case ButtonType.Cancel
                    Me.Text = "Cancel"
                    Me.Name = "btnCancel"
                Case ButtonType.Ok
                    Me.Text = "Ok"
                    Me.Name = "btnOK"
            End Select
        End Sub
    End Class

End Namespace
