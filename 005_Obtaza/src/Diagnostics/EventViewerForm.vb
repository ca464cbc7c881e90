' Shows stored system event entries in an Xceed grid, picked by date from a tree on the left, and
' lets the user open or email the screen captured with the selected entry. On load the grid
' columns are set up first, then the tree is filled with event dates and the first date's entries
' are bound through BindingSource1, so the grid lists SysEventEntry objects. A search swaps that
' source for a DataTable and sets _searchModeActive, which makes the view-screen and email
' handlers reload the full entry by SysEventID instead of casting Current. Refresh clears the flag
' and rebuilds the tree. The four custom titles are shared by the grid headers, the search dialog
' and the email body.
Imports TD.Eyefinder

Namespace Diagnostics
Public Class EventViewerForm
    ''' <summary>
    ''' Column titles for CustomInfo1 to CustomInfo4. The grid reads them only once, at Load, so
    ''' they must be set before the form is shown. The search dialog and the email body read them
    ''' again at each click.
    ''' </summary>
    Private _customInfo1Title As String = "Custom1"
    Private _customInfo2Title As String = "Custom2"
    Private _customInfo3Title As String = "Custom3"
    Private _customInfo4Title As String = "Custom4"
    ''' <summary>
    ''' Read only in InitializeGridControl at Load; setting it to False before the form is shown
    ''' leaves the four custom columns hidden.
    ''' </summary>
    Private _showCustomField As Boolean = True
    ''' <summary>
    ''' Set by a successful search and cleared by Refresh. It decides whether BindingSource1.Current
    ''' is a DataRowView or a SysEventEntry.
    ''' </summary>
    Private _searchModeActive As Boolean = False


    Public Property CustomInfo1Title() As String
        Get
            Return _customInfo1Title
        End Get
        Set(ByVal value As String)
            _customInfo1Title = value
        End Set
    End Property
    Public Property CustomInfo4Title() As String
        Get
            Return _customInfo4Title
        End Get
        Set(ByVal value As String)
            _customInfo4Title = value
        End Set
    End Property
    Public Property CustomInfo3Title() As String
        Get
            Return _customInfo3Title
        End Get
        Set(ByVal value As String)
            _customInfo3Title = value
        End Set
    End Property
    Public Property CustomInfo2Title() As String
        Get
            Return _customInfo2Title
        End Get
        Set(ByVal value As String)
            _customInfo2Title = value
        End Set
    End Property
    Public WriteOnly Property ShowCustomFields() As Boolean
        Set(ByVal value As Boolean)
            _showCustomField = value
        End Set
    End Property
    Public Sub New()
        ' The grid license key is assigned before InitializeComponent, which creates the grid
        ' control.
        Xceed.Grid.Licenser.LicenseKey = CodeBase.XceedLicencer.GridLicense
        InitializeComponent()

    End Sub

    Private Sub EventViewerForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Columns are configured before InitializeForm binds the first day's data. Each column
        ' such as Source is looked up by name, so it must already exist on xgrid.
        InitializeGridControl()
        InitializeForm()
    End Sub

    ''' <summary>
    ''' Shared by Load and Refresh. It reopens the tree panel that a search collapses, then reloads
    ''' dates and the first day.
    ''' </summary>
    Private Sub InitializeForm()

        SplitContainer1.Panel1Collapsed = False
        InitializeTreeView()
        BindingSource1.AllowNew = False

    End Sub

    Private Sub InitializeTreeView()
        ' Uses the first design-time node as the root. The name "root" is what the double-click
        ' handler checks so that it can skip this node.
        Dim root As TreeNode = treeview.Nodes(0)
        root.Name = "root"
        root.Nodes.Clear()

        Dim dal As New SysEventEntries
        Dim dt As DataTable = dal.GetEventDates
        For Each row As DataRow In dt.Rows
            ' Each EventDates value is used as both the key and the text, with image 1 whether the
            ' node is selected or not. The key becomes node.Name, which FillGrid later receives as
            ' a Date, so it must be convertible to one.
            Dim node As TreeNode = root.Nodes.Add(row("EventDates"), row("EventDates"), 1)
            node.SelectedImageIndex = 1
        Next

        '-----
        'Adding first node date
        Try
            ' Preloads the first listed date so the grid is not empty. With no dates, Nodes(0)
            ' throws, the empty Catch swallows it, and the grid keeps whatever it showed before.
            Dim node As TreeNode = root.Nodes(0)
            FillGrid(node.Name)
        Catch ex As Exception


        End Try

        '-----
        root.ExpandAll()

    End Sub


    ''' <summary>
    ''' Hides every existing column, then shows, orders, sizes and titles the chosen ones. The added
    ''' img column holds the type icon that AddingDataRow fills.
    ''' </summary>
    Private Sub InitializeGridControl()
        With xgrid
            Dim col As Xceed.Grid.Column
            .ReadOnly = True
            For Each col In .Columns
                col.Visible = False
            Next
            .Columns.Add(New Xceed.Grid.Column("img", GetType(System.Drawing.Image)))
            .Columns("img").Visible = True
            .Columns("img").VisibleIndex = 0
            .Columns("img").Title = ""
            .Columns("img").Width = 25

            .Columns("Source").Visible = True
            .Columns("Source").VisibleIndex = 1
            .Columns("Source").Width = 150
            .Columns("Source").Title = "Source"

            .Columns("EventType").Visible = True
            .Columns("EventType").VisibleIndex = 2
            .Columns("EventType").Width = 100
            .Columns("EventType").Title = "Type"

            .Columns("EventDate").Visible = True
            .Columns("EventDate").VisibleIndex = 3
            .Columns("EventDate").Width = 50
            .Columns("EventDate").Title = "Time"
            ' The format "t" shows only the time because the tree has already picked the day. A
            ' search widens this column and clears the format so that full dates appear.
            .Columns("EventDate").FormatSpecifier = "t"

            .Columns("ProcessName").Visible = True
            .Columns("ProcessName").VisibleIndex = 4
            .Columns("ProcessName").Width = 180
            .Columns("ProcessName").Title = "Process"

            .Columns("ComputerName").Visible = True
            .Columns("ComputerName").VisibleIndex = 5
            .Columns("ComputerName").Width = 100
            .Columns("ComputerName").Title = "Computer"

            .Columns("UserName").Visible = True
            .Columns("UserName").VisibleIndex = 6
            .Columns("UserName").Width = 100
            .Columns("UserName").Title = "User"

            ' The custom columns take visible indexes 7 to 10, following User at 6.
            If _showCustomField Then

                .Columns("CustomInfo1").Visible = True
                .Columns("CustomInfo1").VisibleIndex = 7
                .Columns("CustomInfo1").Width = 80
                .Columns("CustomInfo1").Title = CustomInfo1Title

                .Columns("CustomInfo2").Visible = True
                .Columns("CustomInfo2").VisibleIndex = 8
                .Columns("CustomInfo2").Width = 80
                .Columns("CustomInfo2").Title = CustomInfo2Title

                .Columns("CustomInfo3").Visible = True
                .Columns("CustomInfo3").VisibleIndex = 9
                .Columns("CustomInfo3").Width = 80
                .Columns("CustomInfo3").Title = CustomInfo3Title

                .Columns("CustomInfo4").Visible = True
                .Columns("CustomInfo4").VisibleIndex = 10
                .Columns("CustomInfo4").Width = 80
                .Columns("CustomInfo4").Title = CustomInfo4Title

            End If


        End With
    End Sub


    Private Sub xgrid_AddingDataRow(ByVal sender As Object, ByVal e As Xceed.Grid.AddingDataRowEventArgs) Handles xgrid.AddingDataRow
        ' Runs for each row added to the grid. EventType is compared in lower case and trimmed, so
        ' " Warning " becomes "warning" and gets Images(4); error gets 2 and information gets 3.
        ' Any other type leaves img empty. A missing value throws, and the message is shown for
        ' that row.
        Try

            If DirectCast(e.DataRow, Xceed.Grid.CellRow).Cells("EventType").Value.ToString.ToLower.Trim = "error" Then
                DirectCast(e.DataRow, Xceed.Grid.CellRow).Cells("img").Value = Me.ImageList1.Images(2)
            ElseIf DirectCast(e.DataRow, Xceed.Grid.CellRow).Cells("EventType").Value.ToString.ToLower.Trim = "information" Then
                DirectCast(e.DataRow, Xceed.Grid.CellRow).Cells("img").Value = Me.ImageList1.Images(3)

            ElseIf DirectCast(e.DataRow, Xceed.Grid.CellRow).Cells("EventType").Value.ToString.ToLower.Trim = "warning" Then
                DirectCast(e.DataRow, Xceed.Grid.CellRow).Cells("img").Value = Me.ImageList1.Images(4)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    Private Sub treeview_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treeview.NodeMouseDoubleClick
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Double-clicking the root does nothing. A date node passes its Name, which is
            ' converted to a Date for FillGrid.
            If e.Node.Name <> "root" Then
                FillGrid(e.Node.Name)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Each call builds a new SysEventEntries, loads one day into it and binds that object. This is
    ''' why Current is a SysEventEntry outside search mode.
    ''' </summary>
    Private Sub FillGrid(ByVal eventDate As Date)
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim dal As New SysEventEntries
            dal.LoadEvents(eventDate)
            ' Mono's BindingSource keeps a position past the end of a shorter new list and throws, so start at the top.
            BindingSource1.Position = 0
            BindingSource1.DataSource = dal


        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub lnkViewScreen_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkViewScreen.LinkClicked
        Dim proc As Process = Nothing
        Try
            ' In search mode Current is a DataRowView: the entry is reloaded by SysEventID, as for a report.
            Dim log As SysEventEntry
            If Me._searchModeActive Then
                Dim dal As New SysEventEntries
                ' dal.Item(0) assumes the reload by ID found the row. If the list is empty, the
                ' error lands in the Catch below.
                dal.Load(CType(BindingSource1.CurrencyManager.Current, DataRowView)("SysEventID"))
                log = dal.Item(0)
            Else
                log = CType(Me.BindingSource1.CurrencyManager.Current, SysEventEntry)
            End If

            ' Checks both Nothing and DBNull because ScreenState can hold DBNull, as the email
            ' handler shows when it saves.
            If log.ScreenState Is Nothing Or IsDBNull(log.ScreenState) Then
                MsgBox("Sorry, no screen was captured for this event", vbInformation, My.Application.Info.ProductName)
            Else
                Dim bytes As Byte() = log.ScreenState
                Dim viewer As New Process()
                viewer.StartInfo.FileName = "iexplore.exe"
                ' The argument is the file name that ConvertImageToFile writes. The external
                ' viewer opens that freshly written file.
                viewer.StartInfo.Arguments = ConvertImageToFile(log)
                viewer.Start()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.ProductName)
        Finally
            If proc IsNot Nothing Then
                proc.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the entry's ScreenState bytes to a file named from the clock, in the current
    ''' working directory, and returns the stream's name. For example, a file time of
    ''' 130000000000000000 gives 130000000000000000.jpeg.
    ''' </summary>
    Private Function ConvertImageToFile(ByVal log As SysEventEntry) As String

        Dim bytes As Byte() = log.ScreenState
        Dim dt As DateTime = DateTime.Now
        Dim path As String = Convert.ToString(dt.ToFileTime())

        path = System.IO.Path.ChangeExtension(path, "jpeg")
        ' Each call writes a new file named from DateTime.Now. Views and emails leave these files
        ' behind in the working directory.
        Dim fs As System.IO.FileStream = New System.IO.FileStream(path, System.IO.FileMode.Append, System.IO.FileAccess.Write)
        fs.Write(bytes, 0, bytes.Length)
        fs.Flush()
        fs.Close()
        fs.Dispose()

        ' FileStream.Name was fixed when the stream was opened, so reading it after Close still
        ' gives the full path.
        Return fs.Name
    End Function

    ''' <summary>
    ''' Resolves the selected entry and reads the three mail settings. It then attaches the screen
    ''' if one exists, fills the HTML template, and sends through the SMTP host from settings.
    ''' Finally it marks the entry reported and saves it.
    ''' </summary>
    Private Sub lnkEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEmail.LinkClicked
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim log As SysEventEntry
            Try
                If Me._searchModeActive Then
                    Dim rowView As DataRowView = CType(BindingSource1.CurrencyManager.Current, DataRowView)
                    Dim dal As New SysEventEntries
                    dal.Load(rowView("SysEventID"))
                    log = dal.Item(0)
                Else
                    log = CType(Me.BindingSource1.CurrencyManager.Current, SysEventEntry)
                End If

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.ProductName)
                ' Exit Sub inside the outer Try still runs its Finally, so the cursor is reset.
                Exit Sub
            End Try


            Dim fromAddress As String
            Dim toAdress As String
            Dim subject As String
            Try
                fromAddress = CodeBase.MyConfigFile.AppSettings.GetValue("ReportingFromAddress")
                toAdress = CodeBase.MyConfigFile.AppSettings.GetValue("ReportingToAddress")
                subject = CodeBase.MyConfigFile.AppSettings.GetValue("ReportingSubjectLine")
            Catch ex As Exception
                ' Any failure reading the mail settings becomes this message. The outer Catch
                ' shows it, and nothing is sent.
                Throw New Exception("Email is not setup for this system to send error reports. This event log was not sent to support.")
            End Try

            Dim mail As New Net.Mail.MailMessage(fromAddress, toAdress)
            If log.ScreenState IsNot Nothing AndAlso Not IsDBNull(log.ScreenState) Then
                Dim attachment As New Net.Mail.Attachment(ConvertImageToFile(log))
                mail.Attachments.Add(attachment)
            End If


            ' Each %TOKEN% in the resource template is replaced by the entry's field or the form's
            ' title. String.Replace changes every occurrence of a token.
            Dim Body As String = My.Resources.ReportingMailTemplate
            Body = Body.Replace("%SOURCE%", log.Source)
            Body = Body.Replace("%EVENTID%", log.SysEventID.ToString)
            Body = Body.Replace("%TYPE%", log.EventType)
            Body = Body.Replace("%PROCESSNAME%", log.ProcessName)
            Body = Body.Replace("%USERNAME%", log.UserName)
            Body = Body.Replace("%COMPUTER%", log.ComputerName)
            Body = Body.Replace("%INFOTITLE1%", Me.CustomInfo1Title)
            Body = Body.Replace("%INFOTITLE2%", Me.CustomInfo2Title)
            Body = Body.Replace("%INFOTITLE3%", Me.CustomInfo3Title)
            Body = Body.Replace("%INFOTITLE4%", Me.CustomInfo4Title)
            Body = Body.Replace("%INFO1%", log.CustomInfo1)
            Body = Body.Replace("%INFO2%", log.CustomInfo2)
            Body = Body.Replace("%INFO3%", log.CustomInfo3)
            Body = Body.Replace("%INFO4%", log.CustomInfo4)
            ' Writes the date as two-digit day, abbreviated month name, four-digit year and
            ' 24-hour time, separated by slashes and a space.
            Body = Body.Replace("%EVENTDATE%", log.EventDate.ToString("dd/MMM/yyyy HH:mm"))
            Body = Body.Replace("%DESCRIPTION%", log.Description)
            Body = Body.Replace("%TECHNICALINFO%", log.TechnicalInfo)

            mail.Body = Body
            mail.IsBodyHtml = True
            mail.Subject = subject

            Dim SmtpMail As New Net.Mail.SmtpClient
            SmtpMail.Host = CodeBase.MyConfigFile.AppSettings.GetValue("SMTPServer")
            SmtpMail.Send(mail)

            Try
                ' Both dates get the current time and ReportedBy gets the current Windows user.
                ' The save happens only after Send returned without throwing.
                log.DateReported = Date.Now
                log.DateViewed = Date.Now
                log.ReportedBy = My.User.Name

                If log.ScreenState Is Nothing Then
                    log.ScreenState = DBNull.Value
                End If
                log.Update()

            Catch ex As Exception
                'Opps. Somthing is wrong. But may be mail was
                'sent so no need to abort the executing invoking
                'this method, just catch the exception here
            End Try
            ' Reached only when Send succeeded, even if the update above failed silently.
            MsgBox("Event was reported to support", vbInformation, My.Application.Info.ProductName)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.ProductName)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub BindingSource1_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BindingSource1.CurrentChanged
        Try
            ' In search mode Current is a DataRowView, so the cast fails and the title keeps its
            ' last text. An empty list is also swallowed here.
            Dim log As SysEventEntry = CType(Me.BindingSource1.CurrencyManager.Current, SysEventEntry)
            Me.lblTitle.Text = String.Format("{0}.{1}", log.SysEventID, log.Source)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Passes the titles to the search dialog and runs its SearchClause through SearchEvents. The
    ''' resulting DataTable replaces the day list, and the date tree is hidden.
    ''' </summary>
    Private Sub toolSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolSearch.Click
        Try
            Dim frm As New EventViewerSearchForm
            frm.CustomInfo1Title = Me.CustomInfo1Title
            frm.CustomInfo2Title = Me.CustomInfo2Title
            frm.CustomInfo3Title = Me.CustomInfo3Title
            frm.CustomInfo4Title = Me.CustomInfo4Title
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim dalevents As New SysEventEntries
                Dim dt As DataTable = dalevents.SearchEvents(frm.SearchClause)
                ' Position is reset before the source is swapped, for the same reason given in
                ' FillGrid.
                Me.BindingSource1.Position = 0
                Me.BindingSource1.DataSource = dt
                Me.SplitContainer1.Panel1Collapsed = True

                With Me.xgrid

                    ' Search results can span many days, so the time-only column is widened and
                    ' retitled Date, and its format is cleared.
                    .Columns("EventDate").Width = 90
                    .Columns("EventDate").Title = "Date"
                    .Columns("EventDate").FormatSpecifier = ""
                End With
                Me._searchModeActive = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, , My.Application.Info.ProductName)
        End Try

    End Sub


    Private Sub toolRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolRefresh.Click
        ' Back to date mode. InitializeForm rebinds SysEventEntry lists, so the casts in the
        ' handlers hold again.
        Me._searchModeActive = False
        InitializeForm()
    End Sub
End Class
End Namespace
