Namespace Windows.Forms
''' <summary>
''' Shows an image zoomed and panned with the mouse, rotated, fitted or stretched to the control.
''' Origin is the image point shown at the top-left corner; InitialImage shows while Image is
''' Nothing.
''' </summary>
Public Class ImageControl
    Inherits Control

    Private _image As Image
    Private _initialImage As Image
    Private _origin As Point
    Private _zoomFactor As Double = 1.0
    Private _stretchImageToFit As Boolean
    Private _panButton As MouseButtons = MouseButtons.Left
    Private _panMode As Boolean = True
    Private _scrollbarsVisible As Boolean = True
    Private _zoomOnMouseWheel As Boolean = True
    Private _panStart, _panOrigin As Point
    Private WithEvents hScroll As New HScrollBar With {.Dock = DockStyle.Bottom}
    Private WithEvents vScroll As New VScrollBar With {.Dock = DockStyle.Right}

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        Controls.Add(hScroll)
        Controls.Add(vScroll)
        UpdateView()
    End Sub

#Region " Properties "
    Public Property Image() As Image
        Get
            Return _image
        End Get
        Set(ByVal value As Image)
            _image = value
            _origin = Point.Empty
            UpdateView()
        End Set
    End Property

    Public Property InitialImage() As Image
        Get
            Return _initialImage
        End Get
        Set(ByVal value As Image)
            _initialImage = value
            UpdateView()
        End Set
    End Property

    Public Property Origin() As Point
        Get
            Return _origin
        End Get
        Set(ByVal value As Point)
            _origin = value
            UpdateView()
        End Set
    End Property

    Public Property ZoomFactor() As Double
        Get
            Return _zoomFactor
        End Get
        Set(ByVal value As Double)
            If value > 0 Then _zoomFactor = value
            UpdateView()
        End Set
    End Property

    Public Property StretchImageToFit() As Boolean
        Get
            Return _stretchImageToFit
        End Get
        Set(ByVal value As Boolean)
            _stretchImageToFit = value
            UpdateView()
        End Set
    End Property

    Public Property ScrollbarsVisible() As Boolean
        Get
            Return _scrollbarsVisible
        End Get
        Set(ByVal value As Boolean)
            _scrollbarsVisible = value
            UpdateView()
        End Set
    End Property

    Public Property PanButton() As MouseButtons
        Get
            Return _panButton
        End Get
        Set(ByVal value As MouseButtons)
            _panButton = value
        End Set
    End Property

    Public Property PanMode() As Boolean
        Get
            Return _panMode
        End Get
        Set(ByVal value As Boolean)
            _panMode = value
        End Set
    End Property

    Public Property ZoomOnMouseWheel() As Boolean
        Get
            Return _zoomOnMouseWheel
        End Get
        Set(ByVal value As Boolean)
            _zoomOnMouseWheel = value
        End Set
    End Property
#End Region

#Region " Methods "
    Public Sub ZoomIn()
        ZoomFactor = _zoomFactor * 1.25
    End Sub

    Public Sub ZoomOut()
        ZoomFactor = _zoomFactor / 1.25
    End Sub

    Public Sub RotateFlip(ByVal rotateFlipType As RotateFlipType)
        If _image Is Nothing Then Return
        _image.RotateFlip(rotateFlipType)
        UpdateView()
    End Sub

    ''' <summary>
    ''' Zooms so that the whole image shows, from its top-left corner, without stretching it.
    ''' </summary>
    Public Sub FitToScreen()
        If _image Is Nothing Then Return
        _stretchImageToFit = False
        _origin = Point.Empty
        ZoomFactor = Math.Min(ClientSize.Width / _image.Width, ClientSize.Height / _image.Height)
    End Sub

    ''' <summary>
    ''' Shows the scroll bars the zoomed image needs and keeps Origin inside the image.
    ''' </summary>
    Private Sub UpdateView()
        If hScroll Is Nothing Then Return
        Dim img As Image = If(_image, _initialImage)
        Dim size As Size = Size.Empty
        If img IsNot Nothing AndAlso Not _stretchImageToFit Then size = New Size(CInt(img.Width * _zoomFactor), CInt(img.Height * _zoomFactor))
        hScroll.Visible = _scrollbarsVisible AndAlso size.Width > ClientSize.Width
        vScroll.Visible = _scrollbarsVisible AndAlso size.Height > ClientSize.Height
        Dim view As New Size(CInt((ClientSize.Width - If(vScroll.Visible, vScroll.Width, 0)) / _zoomFactor), CInt((ClientSize.Height - If(hScroll.Visible, hScroll.Height, 0)) / _zoomFactor))
        Dim max As New Point(Math.Max(0, CInt(size.Width / _zoomFactor) - view.Width), Math.Max(0, CInt(size.Height / _zoomFactor) - view.Height))
        _origin = New Point(Math.Min(Math.Max(_origin.X, 0), max.X), Math.Min(Math.Max(_origin.Y, 0), max.Y))
        SetScrollBar(hScroll, max.X, view.Width, _origin.X)
        SetScrollBar(vScroll, max.Y, view.Height, _origin.Y)
        Invalidate()
    End Sub

    Private Shared Sub SetScrollBar(ByVal bar As ScrollBar, ByVal max As Integer, ByVal page As Integer, ByVal value As Integer)
        bar.Value = 0
        bar.LargeChange = Math.Max(1, page)
        bar.Maximum = max + bar.LargeChange - 1
        bar.Value = value
    End Sub
#End Region

#Region " Events "
    Private Sub Scrolled(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles hScroll.Scroll, vScroll.Scroll
        Origin = New Point(hScroll.Value, vScroll.Value)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim img As Image = If(_image, _initialImage)
        If img Is Nothing Then Return
        If _stretchImageToFit Then
            e.Graphics.DrawImage(img, ClientRectangle)
        Else
            e.Graphics.DrawImage(img, CSng(-_origin.X * _zoomFactor), CSng(-_origin.Y * _zoomFactor), CSng(img.Width * _zoomFactor), CSng(img.Height * _zoomFactor))
        End If
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        UpdateView()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        _panStart = e.Location
        _panOrigin = _origin
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If _panMode AndAlso e.Button = _panButton AndAlso Not _stretchImageToFit Then
            Origin = New Point(_panOrigin.X - CInt((e.X - _panStart.X) / _zoomFactor), _panOrigin.Y - CInt((e.Y - _panStart.Y) / _zoomFactor))
        End If
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        If Not _zoomOnMouseWheel Then Return
        If e.Delta > 0 Then ZoomIn() Else ZoomOut()
    End Sub
#End Region

End Class
End Namespace
