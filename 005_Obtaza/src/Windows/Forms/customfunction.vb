' A TextBox that stores a Double and shows it through the "N" format with a chosen number of
' decimals, plus a label kept one pixel high. Values arrive through the Text setter or the
' Validating handler; both update _numValue and call FormatNumber, which rewrites the base text
' and then picks the normal or negative font and color by sign. KeyPress only filters characters,
' and Validating does the real parsing.
Namespace Windows.Forms
Public Class NumericTextBox : Inherits TextBox

	' Declare delegate for handling validation error
	Public Delegate Sub OnValidatingErrorEventHandler(ByVal ex As Exception)

	' Declare events
	Public Event OnValidatingError As OnValidatingErrorEventHandler

	Dim _negFont As Font
	Dim _negFontColor As Color
	Dim _defFont As Font
	Dim _defFontColor As Color
	Dim _decimalDigits As Integer
	Dim _negativeStyleApplied As Boolean

	Dim _numValue As Double

	Sub New()
		_decimalDigits = 2
		' "0" goes through the overridden Text setter, so the box starts at zero with two
		' decimals, e.g. 0.00 under en-US.
		Me.Text = "0"
		MyBase.TextAlign = HorizontalAlignment.Right

		_defFont = MyBase.Font
		_defFontColor = MyBase.ForeColor
		_negFont = _defFont
		_negFontColor = _defFontColor
		_decimalDigits = 2
	End Sub
	Property NegativeFont() As Font
		Get
			Return _negFont
		End Get

		Set(ByVal value As Font)
			_negFont = value
		End Set
	End Property

	Property NegativeFontColor() As Color
		Get
			Return _negFontColor
		End Get

		Set(ByVal value As Color)
			_negFontColor = value
		End Set
	End Property

	Property DecimalDigits() As Integer
		Get
			Return _decimalDigits
		End Get

		Set(ByVal value As Integer)
			' Only 0 to 99 is accepted; other values are ignored without error, and an accepted
			' one reformats the number at once.
			If value >= 0 And value < 100 Then
				_decimalDigits = value
				FormatNumber()
			End If
		End Set
	End Property

	Public ReadOnly Property NumericValue() As Double
		Get
			Try
				Return _numValue
			Catch ex As Exception
				Throw ex
			End Try
		End Get
	End Property

	Public Overrides Property Text() As String
		Get
			Return MyBase.Text
		End Get

		Set(ByVal value As String)
			Try
				' The string-to-Double assignment uses Visual Basic's implicit conversion;
				' unconvertible text leaves 0, and Finally reformats either way.
				_numValue = value
			Catch ex As Exception
				_numValue = 0
			Finally
				FormatNumber()
			End Try
		End Set
	End Property



	Private Sub NumericTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
		MyBase.Select(0, Me.Text.Length)
	End Sub

	Private Sub NumericTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		If Asc(e.KeyChar) = 27 Then	'Esc key
			Me.Text = 0
		Else
			' Digits, control keys, minus, dot and comma pass; their order is not checked, so text
			' like 1-2 is left for Validating to reject.
			If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) And e.KeyChar <> "-" And e.KeyChar <> "." And e.KeyChar <> "," Then
				e.Handled = True
			End If
		End If
	End Sub

	Private Sub NumericTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
		Try
			_numValue = Convert.ToDouble(Me.Text)
			FormatNumber()
		Catch ex As Exception
			SetPositiveFont()
			e.Cancel = True
			MyBase.Select(0, Me.Text.Length)
			RaiseEvent OnValidatingError(ex)
		End Try
	End Sub

	Private Sub FormatNumber()
		' Rounds for display only, e.g. -1234.567 with 2 digits shows -1,234.57 under en-US, while
		' _numValue keeps full precision.
		MyBase.Text = _numValue.ToString(String.Format("N{0}", _decimalDigits))
		SetFontStyle()
	End Sub

	Private Sub SetFontStyle()
		Try
			If _numValue < 0 Then
				SetNegativeFont()
			Else
				SetPositiveFont()
			End If
		Catch ex As Exception
			SetPositiveFont()
		End Try
	End Sub

	Private Sub SetPositiveFont()
		Me.Font = _defFont
		Me.ForeColor = _defFontColor
		_negativeStyleApplied = False
	End Sub

	Private Sub SetNegativeFont()
		' The normal style is saved only on a switch from positive to negative, so repeated
		' negative values never store the negative style as the default.
		If Not _negativeStyleApplied Then
			_defFont = Me.Font
			_defFontColor = Me.ForeColor
		End If
		Me.Font = _negFont
		Me.ForeColor = _negFontColor
		_negativeStyleApplied = True
	End Sub
End Class

Public Class VerticalLine : Inherits Label
	Sub New()
		Me.Size = New Size(300, 1)
		Me.Text = String.Empty
		Me.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
		Me.BackColor = Color.Gainsboro
	End Sub

	Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
		' Any resize keeps the width but forces the height back to one pixel.
		Me.Size = New Size(Me.Width, 1)
		MyBase.OnResize(e)
	End Sub

	Protected Overrides Function SizeFromClientSize(ByVal clientSize As System.Drawing.Size) As System.Drawing.Size
		clientSize.Height = 1
		Return MyBase.SizeFromClientSize(clientSize)
	End Function

	Public Overrides Property AutoSize() As Boolean
		Get
			Return False
		End Get
		Set(ByVal value As Boolean)
			MyBase.AutoSize = False
		End Set
	End Property
End Class

End Namespace
