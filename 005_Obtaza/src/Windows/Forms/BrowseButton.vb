' Extends the standard button so that a click opens a file-open, file-save, folder, font or colour
' dialog, chosen by the browse type. It then raises its own Click event carrying the chosen path,
' paths, font or colour. Each dialog starts from the Initial* properties or from an optional buddy
' control. On OK the result can be written back into the buddy's text, back colour, or font and
' fore colour. While attached, the button keeps itself beside the buddy by re-running
' MoveWithBuddy whenever either control moves or resizes and whenever a layout property changes.
' Its caption, icon and size are rebuilt from the visual style and browse type whenever either of
' them changes.
Namespace Windows.Forms

    Public Class BrowseButton
        Inherits System.Windows.Forms.Button

#Region "Declarations"
        ''' <summary>
        ''' Chooses where dialogs get their starting value: nothing, the Initial* fields, or the
        ''' buddy control (see GetStartValue).
        ''' </summary>
        Private _initialValue As InitialValueEnum
        Private _initialPath As String = String.Empty
        Private _initialFont As System.Drawing.Font
        Private _initialColor As System.Drawing.Color
        ''' <summary>
        ''' Optional control that the button reads start values from, writes results into and
        ''' positions itself beside; its Move and Resize events are hooked only while it is
        ''' assigned.
        ''' </summary>
        Private _buddyControl As Control
        Private _applyToBuddy As Boolean

        ''' <summary>
        ''' When true, MoveWithBuddy places the button relative to the buddy and sizes it along one
        ''' axis; when false, the button's position is left alone.
        ''' </summary>
        Private _attachToBuddy As Boolean
        Private _position As PositionEnum
        ''' <summary>
        ''' Gap in pixels between the button and the buddy on the chosen side.
        ''' </summary>
        Private _Padding As Int32

        Private _browseType As BrowseTypeEnum
        Private _filterType As FilterTypeEnum
        ''' <summary>
        ''' Holds the built, pipe-separated dialog filter rather than only user input, because
        ''' GetFileFilterString writes its result here for every file filter type.
        ''' </summary>
        Private _customFilter As String = String.Empty
        Private _visualStyle As VisualStyleEnum

        Private _dialogTitle As String = String.Empty

        Private _multiSelect As Boolean
        ''' <summary>
        ''' When false, a cancelled dialog raises no Click event at all.
        ''' </summary>
        Private _fireClickOnCancel As Boolean
#End Region

#Region "Events"
        ''' <summary>
        ''' Shares its name with the base Click, so subscribers to Click on this class receive the
        ''' dialog result, while the base Click is handled internally by BrowseButton_Click.
        ''' </summary>
        Public Event Click(ByVal sender As Object, ByVal e As BrowseButtonEventArgs)
#End Region

#Region "Intialization"
        Public Sub New()
            MyBase.New()
            _initialPath = String.Empty
            ' Captures the button's font at construction as the default custom start font.
            _initialFont = Me.Font
            _initialColor = System.Drawing.SystemColors.Window
            _buddyControl = Nothing
            ' The default start source is the buddy, so assigning a buddy is enough to seed the
            ' dialogs.
            _initialValue = InitialValueEnum.FromBuddyControl

            _browseType = BrowseTypeEnum.OpenFile
            _filterType = FilterTypeEnum.AllFiles
            _customFilter = String.Empty
            _visualStyle = VisualStyleEnum.IconOnly

            _dialogTitle = String.Empty

            _attachToBuddy = True
            _position = PositionEnum.Right
            _Padding = 3

            _multiSelect = False
            _applyToBuddy = True
            _fireClickOnCancel = False
            ' Keeps the button at least 24 by 24, which also limits how short MoveWithBuddy can
            ' make it when matching a short buddy.
            Me.MinimumSize = New System.Drawing.Size(24, 24)
            ' Builds the caption, icon and size from the defaults set above, so it must run after
            ' them.
            FormatButtonAppareance()
        End Sub
#End Region

#Region "Event Implementation"

        ''' <summary>
        ''' Each Browse* function shows its dialog, may write the result into the buddy, disposes
        ''' the dialog and returns the result.
        ''' </summary>
        Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
            Dim args As BrowseButtonEventArgs = Nothing
            Select Case _browseType
                Case BrowseTypeEnum.OpenFile : args = BrowseFileOpen()
                Case BrowseTypeEnum.SaveFile : args = BrowseFileSave()
                Case BrowseTypeEnum.Folder : args = BrowseFolder()
                Case BrowseTypeEnum.Font : args = BrowseFont()
                Case BrowseTypeEnum.Color : args = BrowseColor()
            End Select

            ' A cancelled dialog still returns args, with IsCancelled set; the event is raised for
            ' it only when RaiseClickEventOnCancel is on.
            If args.IsCancelled And Not _fireClickOnCancel Then Exit Sub
            RaiseEvent Click(Me, args)
        End Sub

#End Region

#Region "Property Overloads"

        Public Property InitialValue() As InitialValueEnum
            Get
                Return _initialValue
            End Get
            Set(ByVal Value As InitialValueEnum)
                _initialValue = Value
            End Set
        End Property

        Public Property InitialPath() As String
            Get
                Return _initialPath
            End Get
            Set(ByVal Value As String)
                _initialPath = Value
            End Set
        End Property

        Public Property InitialFont() As System.Drawing.Font
            Get
                Return _initialFont
            End Get
            Set(ByVal Value As System.Drawing.Font)
                _initialFont = Value
            End Set
        End Property

        Public Property InitialColor() As System.Drawing.Color
            Get
                Return _initialColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                _initialColor = Value
            End Set
        End Property

        Public Property BuddyControl() As Control
            Get
                Return _buddyControl
            End Get
            Set(ByVal Value As Control)
                'Unhook the resize and move events for the current buddycontrol
                If Not (_buddyControl Is Nothing) Then
                    RemoveHandler _buddyControl.Resize, AddressOf BuddyControl_Resize
                    RemoveHandler _buddyControl.Move, AddressOf BuddyControl_Move
                End If
                _buddyControl = Value
                'Hook up the resize and move events for the new buddy control
                If Not (_buddyControl Is Nothing) Then
                    AddHandler _buddyControl.Resize, AddressOf BuddyControl_Resize
                    AddHandler _buddyControl.Move, AddressOf BuddyControl_Move
                End If
                ' Snaps the button to the new buddy at once instead of waiting for the buddy to
                ' move.
                MoveWithBuddy()
            End Set
        End Property

        Public Property ApplyToBuddyControl() As Boolean
            Get
                Return _applyToBuddy
            End Get
            Set(ByVal Value As Boolean)
                _applyToBuddy = Value
            End Set
        End Property

        Public Property AttachToBuddy() As Boolean
            Get
                Return _attachToBuddy
            End Get
            Set(ByVal value As Boolean)
                _attachToBuddy = value
                MoveWithBuddy()
            End Set
        End Property

        Public Property Position() As PositionEnum
            Get
                Return _position
            End Get
            Set(ByVal Value As PositionEnum)
                _position = Value
                MoveWithBuddy()
            End Set
        End Property

        Public Property Padding() As Int32
            Get
                Return _Padding
            End Get
            Set(ByVal Value As Int32)
                _Padding = Value
                MoveWithBuddy()
            End Set
        End Property

        Public Property BrowseType() As BrowseTypeEnum
            Get
                Return _browseType
            End Get
            Set(ByVal Value As BrowseTypeEnum)
                _browseType = Value
                ' The icon and caption depend on the browse type, so the appearance is rebuilt.
                FormatButtonAppareance()
                _customFilter = String.Empty
                ' For Folder, Font or Color the recomputed filter is empty, so _customFilter is
                ' cleared; for file types it becomes the filter for the current FilterType.
                _customFilter = GetFileFilterString()
            End Set
        End Property

        Public Property FilterType() As FilterTypeEnum
            Get
                Return _filterType
            End Get
            Set(ByVal Value As FilterTypeEnum)
                _filterType = Value
                ' Cleared first so that switching to CustomString starts with no filter until
                ' CustomFilter is set. Example: Images yields "Bitmaps|*.bmp|Gif Images|*.gif|JPEG
                ' Images|*.jpg|All Files|*.*".
                _customFilter = String.Empty
                _customFilter = GetFileFilterString()
            End Set
        End Property

        Public Property CustomFilter() As String
            Get
                Return _customFilter
            End Get
            Set(ByVal Value As String)
                'Only Update the _customFilter if the FilterType is CustomString
                If _filterType <> FilterTypeEnum.CustomString Then Exit Property
                ' The raw text is comma-separated "Description.ext" pairs, and the next line
                ' converts it. Reading it back gives the pipe form, so "Text.txt" becomes
                ' "Text|*.txt". Under a folder, font or colour browse type the value becomes
                ' empty.
                _customFilter = Value
                _customFilter = GetFileFilterString()
            End Set
        End Property

        Public Property VisualStyle() As VisualStyleEnum
            Get
                Return _visualStyle
            End Get
            Set(ByVal Value As VisualStyleEnum)
                _visualStyle = Value
                ' Rebuilding the appearance also resizes the button and re-attaches it to the
                ' buddy.
                FormatButtonAppareance()
            End Set
        End Property

        Public Property DialogTitle() As String
            Get
                Return _dialogTitle
            End Get
            Set(ByVal Value As String)
                _dialogTitle = Value
            End Set
        End Property

        Public Property AllowMultiSelect() As Boolean
            Get
                Return _multiSelect
            End Get
            Set(ByVal value As Boolean)
                _multiSelect = value
            End Set
        End Property

        Public Property RaiseClickEventOnCancel() As Boolean
            Get
                Return _fireClickOnCancel
            End Get
            Set(ByVal value As Boolean)
                _fireClickOnCancel = value
            End Set
        End Property

#End Region

#Region "Browse Implementations"

        Private Function BrowseFileOpen() As BrowseButtonEventArgs
            Dim dlg As New System.Windows.Forms.OpenFileDialog()
            ' Only the open dialog takes the multi-select setting; the save dialog returns a
            ' single name.
            dlg.Multiselect = _multiSelect
            Return BrowseFile(dlg)
        End Function

        Private Function BrowseFileSave() As BrowseButtonEventArgs
            Dim dlg As New System.Windows.Forms.SaveFileDialog()
            Return BrowseFile(dlg)
        End Function

        Private Function BrowseFile(ByVal dlg As System.Windows.Forms.FileDialog) As BrowseButtonEventArgs
            'Set the title of the dialog
            If _dialogTitle.Trim <> String.Empty Then dlg.Title = _dialogTitle
            'Set the initial directory
            Dim startPath As String = CStr(GetStartValue())
            ' A start value that names an existing file is reduced to its folder, since
            ' InitialDirectory takes a directory; any other path is passed on unchanged.
            If System.IO.File.Exists(startPath) Then startPath = System.IO.Path.GetDirectoryName(startPath)
            dlg.InitialDirectory = startPath
            dlg.AddExtension = True
            'Set the Filter string based on the selected type.
            If _filterType = FilterTypeEnum.CustomString Then dlg.Filter = _customFilter Else dlg.Filter = GetFileFilterString()

            ' The args start out not cancelled and with no selection; only the branch taken below
            ' fills them in.
            Dim args As New BrowseButtonEventArgs()
            If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                args.SelectedPath = dlg.FileName
                ' FileNames holds every selected name when multi-select is on, while FileName, and
                ' so the buddy's text, gets only the first one.
                args.SelectedPaths = dlg.FileNames
                If _applyToBuddy Then
                    If Not (_buddyControl Is Nothing) Then _buddyControl.Text = args.SelectedPath
                End If
            Else
                ' The dialog is disposed on the following line for both outcomes, before the args
                ' are returned.
                args.IsCancelled = True
            End If : dlg.Dispose() : Return args
        End Function

        Private Function BrowseFolder() As BrowseButtonEventArgs
            Dim dlg As New System.Windows.Forms.FolderBrowserDialog()
            ' A path taken from the buddy text or InitialPath preselects that folder.
            dlg.SelectedPath = CStr(GetStartValue)
            If _dialogTitle.Trim <> String.Empty Then dlg.Description = _dialogTitle
            dlg.RootFolder = System.Environment.SpecialFolder.Desktop
            dlg.ShowNewFolderButton = True : Return BrowseCommonDialog(dlg)
        End Function

        Private Function BrowseColor() As BrowseButtonEventArgs
            Dim dlg As New System.Windows.Forms.ColorDialog()
            ' With InitialValue None the start value is Nothing, which converts to an empty Color.
            dlg.Color = CType(GetStartValue, System.Drawing.Color)
            dlg.AllowFullOpen = True
            ' Opens with the custom-colour section already expanded.
            dlg.FullOpen = True
            dlg.AnyColor = True : Return BrowseCommonDialog(dlg)
        End Function

        Private Function BrowseFont() As BrowseButtonEventArgs
            Dim dlg As New System.Windows.Forms.FontDialog()
            ' The font colour needs its own helper because GetStartValue returns only a Font for
            ' this type; ShowColor lets the user change that colour.
            dlg.Color = GetStartFontColor()
            dlg.Font = CType(GetStartValue, System.Drawing.Font)
            dlg.ShowColor = True
            dlg.ShowEffects = True : Return BrowseCommonDialog(dlg)
        End Function

        ''' <summary>
        ''' Shared by the folder, colour and font dialogs; it casts dlg back by _browseType, so the
        ''' dialog passed in must match the current browse type.
        ''' </summary>
        Private Function BrowseCommonDialog(ByVal dlg As System.Windows.Forms.CommonDialog) As BrowseButtonEventArgs
            Dim args As New BrowseButtonEventArgs
            If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Select Case _browseType
                    Case BrowseTypeEnum.Folder
                        Dim dialog As System.Windows.Forms.FolderBrowserDialog = CType(dlg, System.Windows.Forms.FolderBrowserDialog)
                        args.SelectedPath = dialog.SelectedPath
                        If Not (_buddyControl Is Nothing) And _applyToBuddy Then _buddyControl.Text = args.SelectedPath
                    Case BrowseTypeEnum.Color
                        Dim dialog As System.Windows.Forms.ColorDialog = CType(dlg, System.Windows.Forms.ColorDialog)
                        args.SelectedColor = dialog.Color
                        ' A colour result goes to the buddy's background, matching GetStartValue,
                        ' which reads the start colour from the buddy's BackColor.
                        If Not (_buddyControl Is Nothing) And _applyToBuddy Then _buddyControl.BackColor = args.SelectedColor
                    Case BrowseTypeEnum.Font
                        Dim dialog As System.Windows.Forms.FontDialog = CType(dlg, System.Windows.Forms.FontDialog)
                        ' The font dialog reports both a font and a text colour, which go to the
                        ' buddy's Font and ForeColor.
                        args.SelectedColor = dialog.Color : args.SelectedFont = dialog.Font
                        If Not (_buddyControl Is Nothing) And _applyToBuddy Then
                            _buddyControl.Font = args.SelectedFont
                            _buddyControl.ForeColor = args.SelectedColor
                        End If
                End Select
            Else : args.IsCancelled = True
            End If : dlg.Dispose() : Return args
        End Function

        Private Function GetBuddyText() As String
            If _buddyControl Is Nothing Then Return String.Empty Else Return _buddyControl.Text
        End Function

        Private Function GetBuddyFont() As System.Drawing.Font
            If _buddyControl Is Nothing Then Return Nothing Else Return _buddyControl.Font
        End Function

        Private Function GetBuddyFontColor() As System.Drawing.Color
            ' Without a buddy, the button's own ForeColor is used.
            If _buddyControl Is Nothing Then Return Me.ForeColor Else Return _buddyControl.ForeColor
        End Function

        Private Function GetBuddyBackColor() As System.Drawing.Color
            If _buddyControl Is Nothing Then Return Me.ForeColor Else Return _buddyControl.BackColor
        End Function

        ''' <summary>
        ''' Custom mode returns the Initial* properties, otherwise the buddy's values. In buddy
        ''' mode a Color browse starts from the buddy's BackColor.
        ''' </summary>
        Private Function GetStartValue() As Object
            If InitialValue = InitialValueEnum.None Then Return Nothing

            If InitialValue = InitialValueEnum.Custom Then
                If BrowseType = BrowseTypeEnum.OpenFile Or BrowseType = BrowseTypeEnum.SaveFile Or BrowseType = BrowseTypeEnum.Folder Then
                    Return _initialPath
                ElseIf BrowseType = BrowseTypeEnum.Font Then : Return _initialFont
                ElseIf BrowseType = BrowseTypeEnum.Color Then : Return _initialColor
                End If
            Else
                ' Example: with FromBuddyControl, browse type OpenFile and a buddy holding
                ' "C:\data\a.csv", this returns that text, and BrowseFile opens in C:\data.
                If BrowseType = BrowseTypeEnum.OpenFile Or BrowseType = BrowseTypeEnum.SaveFile Or BrowseType = BrowseTypeEnum.Folder Then
                    Return GetBuddyText()
                ElseIf BrowseType = BrowseTypeEnum.Font Then : Return GetBuddyFont()
                ElseIf BrowseType = BrowseTypeEnum.Color Then : Return GetBuddyBackColor()
                End If
            End If : Return Nothing
        End Function

        Private Function GetStartFontColor() As System.Drawing.Color
            ' Outside font browsing, only the button's ForeColor is used. For fonts the source
            ' follows InitialValue, and Custom reuses InitialColor as the text colour.
            If _browseType = BrowseTypeEnum.Font Then
                Select Case _initialValue
                    Case InitialValueEnum.None
                        Return Me.ForeColor
                    Case InitialValueEnum.FromBuddyControl
                        If Not (_buddyControl Is Nothing) Then Return _buddyControl.ForeColor Else Return Me.ForeColor
                    Case InitialValueEnum.Custom : Return _initialColor
                End Select
            Else : Return Me.ForeColor
            End If
        End Function

        Private Function GetFileFilterString() As String
            ' Filters apply only to open and save dialogs; every other type gets an empty string.
            If _browseType = BrowseTypeEnum.OpenFile Or _browseType = BrowseTypeEnum.SaveFile Then
                Dim filter As String = String.Empty
                ' Each branch also stores its result in _customFilter; a blank custom string
                ' leaves the filter empty instead of calling WriteFileFilterString.
                Select Case _filterType
                    Case FilterTypeEnum.AllFiles
                        ' Example: "All Files.*" becomes "All Files|*.*".
                        filter = WriteFileFilterString("All Files.*")
                    Case FilterTypeEnum.CommaSeparted
                        filter = WriteFileFilterString("Comma Separated Value.csv")
                    Case FilterTypeEnum.CustomString
                        If _customFilter.Trim <> String.Empty Then
                            filter = WriteFileFilterString(_customFilter)
                        End If
                    Case FilterTypeEnum.Images
                        filter = WriteFileFilterString("Bitmaps.bmp,Gif Images.gif,JPEG Images.jpg,All Files.*")
                    Case FilterTypeEnum.Programs
                        filter = WriteFileFilterString("Application.exe")
                End Select : _customFilter = filter
                Return filter
            End If : Return String.Empty
        End Function

        Private Function WriteFileFilterString(ByVal filters As String) As String
            Try
                ' The input is comma-separated "Description.extension" pairs. Example:
                ' "Bitmaps.bmp,Gif Images.gif" builds "|Bitmaps|*.bmp|Gif Images|*.gif", and the
                ' Substring below drops the leading pipe.
                Dim arr() As String = filters.Split(New Char() {","c})
                Dim concatfilters As String = String.Empty
                For Each filter As String In arr
                    ' Only the first two dot-separated parts are used; an entry with no dot fails
                    ' on arrFilter(1), and the Catch turns that failure into the generic
                    ' exception.
                    Dim arrFilter() As String = filter.Split(New Char() {"."c})
                    concatfilters = String.Format("{0}|{1}|*.{2}", concatfilters, _
                                                   arrFilter(0), arrFilter(1))
                Next
                Return (concatfilters.Substring(1))
            Catch ex As System.Exception
                ' Every failure is reported with this one message, without the original exception.
                Throw New System.Exception("Invalid Custom Filter String")
            End Try
        End Function

        Private Sub MoveWithBuddy()
            ' Checked before the buddy, so turning attachment off leaves the button exactly where
            ' it is.
            If Not _attachToBuddy Then Exit Sub
            ' Setting Top, Left, Height or Width raises the button's own Move or Resize, which
            ' calls back into this method. The second pass computes the same values, so the calls
            ' stop there. Any exception raised while positioning is caught and ignored.
            Try
                If (_buddyControl Is Nothing) Then Exit Sub
                Select Case _position
                    Case PositionEnum.Right
                        ' Side placement copies the buddy's height, but the 24-pixel MinimumSize
                        ' can keep the button taller, and the next line then centres it. Example:
                        ' buddy Top 50 and Height 20 give Height 24 and Top 50 - (24 - 20) / 2 =
                        ' 48.
                        Me.Height = _buddyControl.Height
                        Me.Top = CInt(_buddyControl.Top - ((Me.Height - _buddyControl.Height) / 2))
                        ' Example: buddy Left 10, Width 100 and Padding 3 put the button at Left
                        ' 113.
                        Me.Left = _buddyControl.Left + _buddyControl.Width + _Padding
                    Case PositionEnum.Left
                        Me.Height = _buddyControl.Height
                        Me.Top = CInt(_buddyControl.Top - ((Me.Height - _buddyControl.Height) / 2))
                        ' The button's right edge ends Padding pixels before the buddy's left
                        ' edge.
                        Me.Left = _buddyControl.Left - (Me.Width + _Padding)
                    Case PositionEnum.Top
                        ' Above or below the buddy, the button takes the buddy's width and keeps
                        ' its own height.
                        Me.Top = _buddyControl.Top - (Me.Height + _Padding)
                        Me.Left = _buddyControl.Left
                        Me.Width = _buddyControl.Width
                    Case PositionEnum.Bottom
                        Me.Top = _buddyControl.Top + _buddyControl.Height + _Padding
                        Me.Left = _buddyControl.Left
                        Me.Width = _buddyControl.Width
                End Select
            Catch ex As System.Exception

            End Try

        End Sub
#End Region

#Region "Control Events"

        Private Sub BrowseButton_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
            ' These two styles force the caption back after any outside change to Text.
            If _visualStyle = VisualStyleEnum.IconOnly Then Me.Text = String.Empty
            If _visualStyle = VisualStyleEnum.TextWithElipses Then Me.Text = "..."
        End Sub

        ''' <summary>
        ''' While attached, any move or resize of the button itself is overridden by the
        ''' buddy-relative position.
        ''' </summary>
        Private Sub BrowseButton_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
            MoveWithBuddy()
        End Sub

        Private Sub BrowseButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
            MoveWithBuddy()
        End Sub

        ''' <summary>
        ''' Hooked onto the buddy by the BuddyControl setter, so the button follows when the buddy
        ''' moves or resizes.
        ''' </summary>
        Private Sub BuddyControl_Move(ByVal sender As Object, ByVal e As System.EventArgs)
            MoveWithBuddy()
        End Sub

        Private Sub BuddyControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
            MoveWithBuddy()
        End Sub

#End Region

#Region "Button Format Methods"
        ' ** Description : Design the appareance of the button based on the type of browse operation
        '                  and the visual style.   
        Private Sub FormatButtonAppareance()
            ' The graphics object is used only to measure text and is disposed before the method
            ' ends.
            Dim measureGraphics As System.Drawing.Graphics = Me.CreateGraphics
            Me.TextAlign = Drawing.ContentAlignment.MiddleCenter
            ' The image is cleared first so that text-only styles drop any icon left from an
            ' earlier style.
            Me.Image = Nothing
            Select Case _visualStyle
                Case VisualStyleEnum.TextWithElipses
                    Me.Text = "..."
                    ' The width is twice the measured width of "..." to leave a margin around it.
                    Me.Width = CInt(measureGraphics.MeasureString(Me.Text, Me.Font).Width * 2)
                    Me.Height = CInt(measureGraphics.MeasureString(Me.Text, Me.Font).Height + 10)
                Case VisualStyleEnum.TextOnly
                    Me.Text = GetText()
                    Me.Width = CInt(measureGraphics.MeasureString(Me.Text, Me.Font).Width + 20)
                    Me.Height = CInt(measureGraphics.MeasureString(Me.Text, Me.Font).Height + 10)
                Case VisualStyleEnum.IconOnly
                    Me.Text = String.Empty
                    Me.Image = GetIcon()
                    Me.ImageAlign = Drawing.ContentAlignment.MiddleCenter
                    ' A fixed size whose height matches the 24-pixel MinimumSize.
                    Me.Width = 27
                    Me.Height = 24
                Case VisualStyleEnum.TextAndIcon
                    Me.Image = GetIcon()
                    Me.ImageAlign = Drawing.ContentAlignment.MiddleLeft
                    ' The leading spaces keep the centred text clear of the left-aligned icon.
                    Me.Text = String.Format("   {0}", GetText)
                    Me.TextAlign = Drawing.ContentAlignment.MiddleCenter
                    Me.Width = CInt(measureGraphics.MeasureString(Me.Text, Me.Font).Width + 22)
                    Me.Height = CInt(measureGraphics.MeasureString(Me.Text, Me.Font).Height + 10)
            End Select : measureGraphics.Dispose() : MoveWithBuddy()
        End Sub

        ' ** Description : Set the Icon for the button according the browse type
        Private Function GetIcon() As System.Drawing.Image
            Select Case _browseType
                Case BrowseTypeEnum.OpenFile
                    Return My.Resources.Browse_OpenFile.ToBitmap
                Case BrowseTypeEnum.SaveFile
                    Return My.Resources.Browse_SaveFile.ToBitmap
                Case BrowseTypeEnum.Folder
                    Return My.Resources.Browse_Folder_2.ToBitmap
                Case BrowseTypeEnum.Color
                    Return My.Resources.Browse_Color.ToBitmap
                Case BrowseTypeEnum.Font
                    Return My.Resources.Browse_Font.ToBitmap
                Case Else
                    Return Nothing
            End Select
        End Function

        ' ** Description : Set the Text for the button according the browse type
        Private Function GetText() As String
            Select Case _browseType
                Case BrowseTypeEnum.OpenFile
                    Return "Open File"
                Case BrowseTypeEnum.SaveFile
                    Return "Save File"
                Case BrowseTypeEnum.Folder
                    Return "Browse Folder"
                Case BrowseTypeEnum.Color
                    Return "Select Color"
                Case BrowseTypeEnum.Font
                    Return "Format Font"
                Case Else
                    Return "..."
            End Select
        End Function

#End Region

#Region "PerformClick Method"

        ' ** Method used to Raise a Click Event for the Button
        Public Overloads Sub PerformClick()
            ' Calls the handler directly, so a click made in code also opens the dialog and raises
            ' the result-carrying Click.
            BrowseButton_Click(Me, New System.EventArgs)
        End Sub
#End Region

    End Class
End Namespace
