' A progress dialog that centres itself on the primary screen the first time it is activated. It
' then raises OnFormOpened so a handler can run the work while the dialog is up, and takes its
' DialogResult from the event args when the handler returns. The progress and label setters let
' that work update the dialog as it goes, and the text setters call DoEvents so the labels repaint
' while the UI thread is busy. Cancel only raises OnCancelPressed, so the handler decides what
' stopping means.
Namespace Windows.Forms
Public Class ProgressForm
    Inherits Obtaza.Windows.Forms.BaseForm


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Event OnCancelPressed()
    Public Event OnFormOpened(ByVal sendre As Object, ByVal e As ProgressFormEventArgs)

    Private _isInitialized As Boolean
    Private Sub ProgressForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim LeftPos As Integer
        Dim TopPos As Integer
        Dim OpenedEventArgs As ProgressFormEventArgs

        Try
            Me.Show()

            ' Activated fires again whenever the form regains focus, so this flag lets the
            ' centring and the OnFormOpened work run only once.
            If _isInitialized Then Exit Sub
            _isInitialized = True

            ' The free space beside the form, halved below to centre it. For example, a working
            ' width of 1920 and a form width of 400 give Left = 1520 / 2 = 760.
            LeftPos = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width
            TopPos = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - Me.Height

            Me.Left = LeftPos / 2
            Me.Top = TopPos / 2
            ' Lets the form paint at its new position before the handler, which may run for a long
            ' time, takes over the UI thread.
            System.Windows.Forms.Application.DoEvents()

            OpenedEventArgs = New ProgressFormEventArgs()

            RaiseEvent OnFormOpened(Me, OpenedEventArgs)
            ' If the handlers leave the result at None, it becomes No, so a form shown modally
            ' always closes once the handlers return.
            Me.DialogResult = OpenedEventArgs.ReturnedDialogResult
            If Me.DialogResult = System.Windows.Forms.DialogResult.None Then Me.DialogResult = System.Windows.Forms.DialogResult.No
        Catch ex As Exception
            ' Any exception from the positioning or from the handlers closes the form with Abort.
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            Exit Sub
        End Try

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Nothing else happens on Cancel, so the form stays open and the work continues unless a
        ' handler acts on this event.
        RaiseEvent OnCancelPressed()
    End Sub

    Public Property CancelButtonEnabled() As Boolean
        Get
            Return Me.btnCancel.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.btnCancel.Enabled = value
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property
    Public Property ProgressTitle() As String
        Get
            Return Me.lblProgTitle.Text
        End Get
        Set(ByVal value As String)
            Me.lblProgTitle.Text = value
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property
    Public Property ProgressStepDescription() As String
        Get
            Return Me.lblProgStepDesc.Text
        End Get
        Set(ByVal value As String)
            Me.lblProgStepDesc.Text = value
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property
    Public Property ProgressMax() As Int32
        Get
            Return ProgressBar1.Maximum
        End Get
        Set(ByVal value As Int32)
            ProgressBar1.Maximum = value

        End Set
    End Property
    Public Property ProgressValue() As Int32
        Get
            Return ProgressBar1.Value
        End Get
        Set(ByVal value As Int32)
            ' Values above Maximum are pinned to Maximum, and a value below the bar's Minimum is
            ' passed straight to the bar.
            If value <= ProgressBar1.Maximum Then
                ProgressBar1.Value = value
            Else
                ProgressBar1.Value = ProgressBar1.Maximum
            End If
        End Set
    End Property
    Public Sub InitProgressBar(ByVal max As Int32)
        ProgressBar1.Maximum = max
        ProgressBar1.Value = 0
    End Sub
    Public Sub ResetProgressBar()
        ProgressBar1.Value = 0
    End Sub
    Public Sub IncrementProgress()
        ' Wraps around: with Maximum 3, repeated calls give 1, 2, 3, 0, 1.
        If ProgressBar1.Value < ProgressBar1.Maximum Then
            ProgressBar1.Value += 1
        Else
            ProgressBar1.Value = 0
        End If
    End Sub
    Public Sub CloseForm()
        ' Exceptions from Close are discarded, so CloseForm never throws to its caller.
        Try
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub
End Class
End Namespace
