' Shows one system event record at a time in a detail window, binding its text fields, labels and
' memo to the current item of a BindingSource and stepping through the list with Previous and
' Next. An InitializeForm overload must run before the form loads, because the Load handler
' subscribes to that source's PositionChanged event and FormClosed unsubscribes it. The caption is
' rebuilt from the form's Tag, which is bound to the event ID.
Imports System.Windows.Forms

Namespace Diagnostics
Public Class ViewEventDetailForm
    Private _formBindingSource As BindingSource

    ''' <summary>
    ''' At the first record BindingSource keeps its position, so nothing changes on screen.
    ''' </summary>
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        _formBindingSource.MovePrevious()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        _formBindingSource.MoveNext()
    End Sub

    ''' <summary>
    ''' Keeps the caller's own BindingSource instance, so navigating here also moves the caller's
    ''' current record.
    ''' </summary>
    Public Sub InitializeForm(ByRef source As BindingSource)
        _formBindingSource = source
        BindControls(source)
    End Sub

    ''' <summary>
    ''' Controls are bound only on the first call; later calls just swap the DataSource, because
    ''' adding a second binding for the same property raises an exception.
    ''' </summary>
    Public Sub InitializeForm(ByVal entries As SysEventEntries)
        If _formBindingSource Is Nothing Then
            _formBindingSource = New BindingSource()
            _formBindingSource.DataSource = entries
            BindControls(_formBindingSource)
        Else
            _formBindingSource.DataSource = entries
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()
    End Sub

    Private Sub BindControls(ByVal bindingSource As BindingSource)
        ' Formatting is off for the description, while the other bindings pass True to enable it.
        Me.txtDescription.DataBindings.Add("EditValue", bindingSource, "Description", False)
        LabelControl19.DataBindings.Add(New Binding("Text", bindingSource, "CustomInfo4", True))
        LabelControl17.DataBindings.Add(New Binding("Text", bindingSource, "UserName", True))
        LabelControl15.DataBindings.Add(New Binding("Text", bindingSource, "CustomInfo3", True))
        LabelControl13.DataBindings.Add(New Binding("Text", bindingSource, "ProcessName", True))
        LabelControl11.DataBindings.Add(New Binding("Text", bindingSource, "CustomInfo2", True))
        LabelControl9.DataBindings.Add(New Binding("Text", bindingSource, "Source", True))
        LabelControl7.DataBindings.Add(New Binding("Text", bindingSource, "CustomInfo1", True))
        LabelControl5.DataBindings.Add(New Binding("Text", bindingSource, "EventDate", True))
        LabelControl3.DataBindings.Add(New Binding("Text", bindingSource, "ComputerName", True))
        LabelControl2.DataBindings.Add(New Binding("Text", bindingSource, "EventType", True))
        MemoEdit2.DataBindings.Add(New Binding("Text", bindingSource, "TechnicalInfo", True))
        ' The Tag binding is what the PositionChanged handler reads for the caption.
        Me.DataBindings.Add(New Binding("Tag", bindingSource, "SysEventID", True))
    End Sub

    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Try
            Cursor = Cursors.WaitCursor
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ViewEventDetailForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler _formBindingSource.PositionChanged, AddressOf formBindingSource_PositionChanged
    End Sub

    Private Sub formBindingSource_PositionChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' For example, an event ID of 42 gives the caption "Event Detail: '42'".
        Me.Text = String.Format("Event Detail: '{0}'", Me.Tag)
    End Sub

    Private Sub ViewEventDetailForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Detaching on close stops a shared source from calling back into the closed form.
        RemoveHandler _formBindingSource.PositionChanged, AddressOf formBindingSource_PositionChanged
    End Sub
End Class
End Namespace
