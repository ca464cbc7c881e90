' Provides a light-yellow, top-docked panel that shows a message through one label filling the
' panel.
Namespace Windows.Forms

    Public Class InfoPanel
        Inherits System.Windows.Forms.Panel


        Private _label As System.Windows.Forms.Label

        Public Sub New()
            MyBase.New()
            _label = New System.Windows.Forms.Label()
            _label.TextAlign = Drawing.ContentAlignment.MiddleLeft
            Me.Controls.Add(_label)
            Me.BackColor = Drawing.Color.LightYellow
            Me.Dock = DockStyle.Top
            Me.Size = New Drawing.Size(577, 52)
        End Sub

        Public Property InfoText() As String
            Get
                Return _label.Text
            End Get
            Set(ByVal Value As String)
                _label.Text = Value
            End Set
        End Property

        Private Sub InfoPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
            ' AutoSize is turned off so the label can take the panel's full width and height on
            ' every resize, instead of sizing itself to its text.
            _label.AutoSize = False : _label.Width = Me.Width
            _label.Height = Me.Height
        End Sub


    End Class

End Namespace
