' Edits up to seven folder paths (import, export, log, output, report, archive and error), each
' held in its own text box and shown in its own panel. The Enable flags choose which panels
' appear, and ValidatePaths checks only the enabled paths. The path properties read and write the
' text boxes directly, so the text boxes hold the only copy of each value. The Enable flags take
' effect only when the Load handler runs, so a host must set them before the control loads. The
' Save and Cancel buttons only raise events, and the control never calls ValidatePaths itself, so
' the host decides when to validate and what to do on cancel.
Imports System.IO
Imports Eyefinder

Namespace Windows.Forms
Public Class DefaultPathsUserControl

#Region "Events"

    Public Event SaveChanges(ByVal sender As Object, ByVal e As EventArgs)
    Public Event CancelChanges(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "Fields"
    ''' <summary>
    ''' All seven flags start True, so every panel shows unless the host clears a flag before Load.
    ''' The setters only store the value; panel visibility is applied once in the Load handler and
    ''' not when a flag changes later.
    ''' </summary>
    Private _enableExport As Boolean = True
    Private _enableImport As Boolean = True
    Private _enableReportPath As Boolean = True
    Private _enableArchivePath As Boolean = True
    Private _enableOutputPath As Boolean = True
    Private _enableErrorPath As Boolean = True
    Private _enableLogPath As Boolean = True

#End Region

#Region "Properties"
    Public Property EnableExportPath() As Boolean
        Get
            Return Me._enableExport
        End Get
        Set(ByVal Value As Boolean)
            Me._enableExport = Value
        End Set
    End Property

    Public Property EnableImportPath() As Boolean
        Get
            Return Me._enableImport
        End Get
        Set(ByVal Value As Boolean)
            Me._enableImport = Value
        End Set
    End Property

    Public Property EnableReportPath() As Boolean
        Get
            Return Me._enableReportPath
        End Get
        Set(ByVal Value As Boolean)
            Me._enableReportPath = Value
        End Set
    End Property

    Public Property EnableArchivePath() As Boolean
        Get
            Return Me._enableArchivePath
        End Get
        Set(ByVal Value As Boolean)
            Me._enableArchivePath = Value
        End Set
    End Property

    Public Property EnableOutputPath() As Boolean
        Get
            Return Me._enableOutputPath
        End Get
        Set(ByVal Value As Boolean)
            Me._enableOutputPath = Value
        End Set
    End Property

    Public Property EnableErrorPath() As Boolean
        Get
            Return Me._enableErrorPath
        End Get
        Set(ByVal Value As Boolean)
            Me._enableErrorPath = Value
        End Set
    End Property

    Public Property EnableLogPath() As Boolean
        Get
            Return Me._enableLogPath
        End Get
        Set(ByVal Value As Boolean)
            Me._enableLogPath = Value
        End Set
    End Property

    ''' <summary>
    ''' None of the path properties has a backing field. Each returns the text box content as typed,
    ''' untrimmed, and a value set before Load stays in the text box through Load.
    ''' </summary>
    Public Property ErrorPath() As String
        Get
            Return txtErrorPath.Text
        End Get
        Set(ByVal value As String)
            txtErrorPath.Text = value
        End Set
    End Property

    Public Property ImportPath() As String
        Get
            Return txtImportPath.Text
        End Get
        Set(ByVal value As String)
            txtImportPath.Text = value
        End Set
    End Property


    Public Property ExportPath() As String
        Get
            Return Me.txtExportPath.Text
        End Get
        Set(ByVal value As String)
            txtExportPath.Text = value
        End Set
    End Property

    Public Property OutputPath() As String
        Get
            Return Me.txtOuputPath.Text
        End Get
        Set(ByVal value As String)
            txtOuputPath.Text = value
        End Set
    End Property

    Public Property ArchivePath() As String
        Get
            Return Me.txtArchivePath.Text
        End Get
        Set(ByVal value As String)
            txtArchivePath.Text = value
        End Set
    End Property

    Public Property LogPath() As String
        Get
            Return Me.txtLogPath.Text
        End Get
        Set(ByVal value As String)
            txtLogPath.Text = value
        End Set
    End Property

    Public Property ReportPath() As String
        Get
            Return Me.txtReportPath.Text
        End Get
        Set(ByVal value As String)
            txtReportPath.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the Enable flags, this setter changes panelButtons at once, so it can be toggled at
    ''' any time. Control.Visible reports whether the panel is actually shown, so the getter can
    ''' return False while the control is not yet on a visible form, even after True was set.
    ''' </summary>
    Public Property EnableButtonPanel() As Boolean
        Get
            Return panelButtons.Visible
        End Get
        Set(ByVal Value As Boolean)
            panelButtons.Visible = Value
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' This method validates that each enabled path is not null or empty and that its physical folder exists.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ValidatePaths()
        ' Checks run in a fixed order: import, export, log, output, report, archive, error. The
        ' first failure throws, so later paths are not checked. For example, with import disabled
        ' and export empty, the method throws for export and never looks at the log path.
        If Me.EnableImportPath Then

            ' The empty check comes before the DirectoryInfo constructor, which rejects an empty
            ' string with ArgumentException. With this order, every failure reaches the caller as
            ' DirectoryNotFoundException, and an empty path is formatted into the message as an
            ' empty string.
            If String.IsNullOrEmpty(Me.ImportPath) Then
                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.ImportPath))
            End If

            ' DirectoryInfo.Exists returns False instead of throwing when the path names a file or
            ' cannot be reached. A relative path is resolved against the process's current
            ' directory.
            Dim oDirecotry As New DirectoryInfo(Me.ImportPath)

            If Not oDirecotry.Exists Then
                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.ImportPath))
            End If
        End If

        ' Export follows the same two steps as import: reject an empty value, then require the
        ' folder to exist.
        If Me.EnableExportPath Then
            If String.IsNullOrEmpty(Me.ExportPath) Then
                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.ExportPath))
            End If

            Dim oDirecotry As New DirectoryInfo(Me.ExportPath)

            If Not oDirecotry.Exists Then
                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.ExportPath))
            End If
        End If

        ' The log path is checked third, so an import or export failure hides any log problem.
        If Me.EnableLogPath Then
            If String.IsNullOrEmpty(Me.LogPath) Then
                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.LogPath))
            End If

            Dim oDirecotry As New DirectoryInfo(Me.LogPath)

            If Not oDirecotry.Exists Then
                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.LogPath))
            End If
        End If


        ' The output path is read through OutputPath, which returns the text of txtOuputPath.
        If Me.EnableOutputPath Then
            If String.IsNullOrEmpty(Me.OutputPath) Then
                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.OutputPath))
            End If

            Dim oDirecotry As New DirectoryInfo(Me.OutputPath)

            If Not oDirecotry.Exists Then
                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.OutputPath))
            End If
        End If

        If Me.EnableReportPath Then
            If String.IsNullOrEmpty(Me.ReportPath) Then
                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.ReportPath))
            End If

            Dim oDirecotry As New DirectoryInfo(Me.ReportPath)

            If Not oDirecotry.Exists Then
                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.ReportPath))
            End If
        End If

        ' Archive and error are checked last, so they are reported only when every earlier enabled
        ' path passes.
        If Me.EnableArchivePath Then
            If String.IsNullOrEmpty(Me.ArchivePath) Then
                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.ArchivePath))
            End If

            Dim oDirecotry As New DirectoryInfo(Me.ArchivePath)

            If Not oDirecotry.Exists Then

                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.ArchivePath))
            End If
        End If

        If Me.EnableErrorPath Then
            If String.IsNullOrEmpty(Me.ErrorPath) Then
                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.ErrorPath))
            End If

            Dim oDirecotry As New DirectoryInfo(Me.ErrorPath)

            If Not oDirecotry.Exists Then

                Throw New DirectoryNotFoundException(String.Format(My.Resources.DirectoryNotFoundMessage, Me.ErrorPath))
            End If
        End If


    End Sub
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' This handler is the only place that applies the Enable flags to the panels. Each text box
    ''' assignment reads a property that returns that same text box's text, so the values stay as
    ''' they were.
    ''' </summary>
    Private Sub DefaultPathsUserControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.panelExport.Visible = Me.EnableExportPath
        Me.txtExportPath.Text = Me.ExportPath

        Me.panelImport.Visible = Me.EnableImportPath
        Me.txtImportPath.Text = Me.ImportPath

        Me.panelLog.Visible = Me.EnableLogPath
        Me.txtLogPath.Text = Me.LogPath

        Me.panelOutput.Visible = Me.EnableOutputPath
        Me.txtOuputPath.Text = Me.OutputPath

        Me.panelReports.Visible = Me.EnableReportPath
        Me.txtReportPath.Text = Me.ReportPath

        Me.panelArchive.Visible = Me.EnableArchivePath
        Me.txtArchivePath.Text = Me.ArchivePath

        Me.panelError.Visible = Me.EnableErrorPath
        Me.txtErrorPath.Text = Me.ErrorPath

    End Sub

    ''' <summary>
    ''' The button is passed on as sender, not this control, so a handler cannot use sender to tell
    ''' which DefaultPathsUserControl raised the event.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        RaiseEvent SaveChanges(sender, e)
    End Sub

    ''' <summary>
    ''' Cancel restores nothing. The text boxes keep any edits until the host writes the old values
    ''' back through the path properties.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent CancelChanges(sender, e)
    End Sub


#End Region

End Class

End Namespace
