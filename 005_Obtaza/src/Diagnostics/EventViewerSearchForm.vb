' Collects search conditions in a dialog and turns them into one filter string that the caller
' reads through SearchClause once the dialog closes with OK. Callers can rename the four custom
' checkboxes through the CustomInfo title properties. Those titles also appear in the validation
' messages. Each field checkbox enables or disables its own text box. The OK handler checks the
' input, joins the field conditions with AND, and appends an OR group of the chosen event types.
' If validation fails, a message box is shown and the dialog stays open.
Imports System.Text
Namespace Diagnostics

Partial Public Class EventViewerSearchForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Written only by btnOk_Click, and only once every check has passed. If the user closes the
    ''' dialog without a successful OK, it stays Nothing.
    ''' </summary>
    Private _searchClause As String

    ''' <summary>
    ''' The getters and setters of the four title properties read and write the checkbox captions
    ''' directly. A caller that sets a title also changes the name shown in that field's "Please
    ''' enter a value for" message.
    ''' </summary>
    Public Property CustomInfo1Title() As String
        Get
            Return chkCustomInfo1.Text
        End Get
        Set(ByVal value As String)
            chkCustomInfo1.Text = value
        End Set
    End Property

    Public Property CustomInfo2Title() As String
        Get
            Return chkCustomInfo2.Text
        End Get
        Set(ByVal value As String)
            chkCustomInfo2.Text = value
        End Set
    End Property

    Public Property CustomInfo3Title() As String
        Get
            Return chkCustomInfo3.Text
        End Get
        Set(ByVal value As String)
            chkCustomInfo3.Text = value
        End Set
    End Property

    Public Property CustomInfo4Title() As String
        Get
            Return chkCustomInfo4.Text
        End Get
        Set(ByVal value As String)
            chkCustomInfo4.Text = value
        End Set
    End Property


    ''' <summary>
    ''' This value is meaningful only after the dialog returns DialogResult.OK.
    ''' </summary>
    Public ReadOnly Property SearchClause() As String
        Get
            Return _searchClause
        End Get
    End Property

    ''' <summary>
    ''' Every validation failure is raised as an Exception and handled by the Catch at the end. The
    ''' form therefore neither sets DialogResult nor closes, and the user can correct the input and
    ''' press OK again.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Dim searchStringList As New ArrayList
            Dim sourceValuestring As String
            Dim userValuestring As String
            Dim computerValuestring As String
            Dim customInfo1Valuestring As String
            Dim customInfo2Valuestring As String
            Dim customInfo3Valuestring As String
            Dim customInfo4Valuestring As String

            ' Only the Source field trims before checking, so a value of spaces is rejected here.
            ' The other fields use IsNullOrEmpty and accept a value made only of spaces.
            If Me.chkSource.Checked Then
                If Me.txtSourceValue.Text.Trim = String.Empty Then
                    Throw New Exception("Please enter a value for Source")
                Else
                    ' Single quotes are doubled so the value stays inside its quoted literal. For
                    ' example, O'Brien becomes Source='O''Brien'.
                    sourceValuestring = String.Format("{0}='{1}'", "Source", Me.txtSourceValue.Text.Replace("'", "''"))
                    searchStringList.Add(sourceValuestring)
                End If
            End If

            If Me.chkUser.Checked Then
                If String.IsNullOrEmpty(Me.txtUserValue.Text) Then
                    Throw New Exception("Please enter a value for user")
                Else
                    userValuestring = String.Format("{0}='{1}'", "UserName", Me.txtUserValue.Text.Replace("'", "''"))
                    searchStringList.Add(userValuestring)
                End If
            End If

            If Me.chkComputer.Checked Then
                If String.IsNullOrEmpty(Me.txtComputerValue.Text) Then
                    Throw New Exception("Please enter a value for computer field")
                Else
                    computerValuestring = String.Format("{0}='{1}'", "ComputerName", Me.txtComputerValue.Text.Replace("'", "''"))
                    searchStringList.Add(computerValuestring)
                End If
            End If

            ' The error message uses the checkbox caption, so it shows whatever title the caller
            ' set, not the fixed column name CustomInfo1.
            If Me.chkCustomInfo1.Checked Then
                If String.IsNullOrEmpty(Me.txtCustom1Value.Text) Then
                    Throw New Exception(String.Format("Please enter a value for {0}", Me.chkCustomInfo1.Text))
                Else
                    customInfo1Valuestring = String.Format("{0}='{1}'", "CustomInfo1", Me.txtCustom1Value.Text.Replace("'", "''"))
                    searchStringList.Add(customInfo1Valuestring)
                End If
            End If

            If Me.chkCustomInfo2.Checked Then
                If String.IsNullOrEmpty(Me.txtCustom2Value.Text) Then
                    Throw New Exception(String.Format("Please enter a value for {0}", Me.chkCustomInfo2.Text))
                Else
                    customInfo2Valuestring = String.Format("{0}='{1}'", "CustomInfo2", Me.txtCustom2Value.Text.Replace("'", "''"))
                    searchStringList.Add(customInfo2Valuestring)
                End If
            End If

            If Me.chkCustomInfo3.Checked Then
                If String.IsNullOrEmpty(Me.txtCustom3Value.Text) Then
                    Throw New Exception(String.Format("Please enter a value for {0}", Me.chkCustomInfo3.Text))
                Else
                    customInfo3Valuestring = String.Format("{0}='{1}'", "CustomInfo3", Me.txtCustom3Value.Text.Replace("'", "''"))
                    searchStringList.Add(customInfo3Valuestring)
                End If
            End If

            If Me.chkCustomInfo4.Checked Then
                If String.IsNullOrEmpty(Me.txtCustom4Value.Text) Then
                    Throw New Exception(String.Format("Please enter a value for {0}", Me.chkCustomInfo4.Text))
                Else
                    customInfo4Valuestring = String.Format("{0}='{1}'", "CustomInfo4", Me.txtCustom4Value.Text.Replace("'", "''"))
                    searchStringList.Add(customInfo4Valuestring)
                End If
            End If

            ' The field conditions are checked before the event types. If both are missing, the
            ' user sees this message first.
            If searchStringList.Count = 0 Then
                Throw New Exception("Atleast one search value need to be specified")
            End If


            ' Parentheses wrap the field group so that the AND added later joins the whole group
            ' to the event-type group. Item 0 has no AND in front of it, and each later item is
            ' written with AND in front.
            Dim andSearchClause As New StringBuilder
            andSearchClause.Append("(")
            andSearchClause.Append(searchStringList.Item(0))
            For index As Integer = 1 To searchStringList.Count - 1
                andSearchClause.AppendFormat("AND {0} ", searchStringList.Item(index))
            Next
            andSearchClause.Append(")")

            ' The event-type conditions are joined with OR, so an entry matches if it has any of
            ' the selected types.
            Dim eventTypeList As New ArrayList
            If Me.chkError.Checked Then
                eventTypeList.Add(String.Format("{0} ='Error'", "EventType"))
            End If
            If Me.chkInformation.Checked Then
                eventTypeList.Add(String.Format("{0} ='Information'", "EventType"))
            End If

            If Me.chkWarning.Checked Then
                eventTypeList.Add(String.Format("{0} ='Warning'", "EventType"))
            End If

            If eventTypeList.Count = 0 Then
                Throw New Exception("Atleast one event type needs to be selected for a search")
            End If

            ' For example, with Error and Warning checked, this appends AND (EventType ='Error' OR
            ' EventType ='Warning' ) after the field group.
            andSearchClause.Append(" AND ")
            andSearchClause.Append("(")
            andSearchClause.Append(eventTypeList.Item(0))
            For index As Integer = 1 To eventTypeList.Count - 1
                andSearchClause.AppendFormat(" OR {0} ", eventTypeList.Item(index))
            Next
            andSearchClause.Append(")")
            ' This assignment happens only after both groups have passed validation, so
            ' SearchClause never holds a partly built clause.
            Me._searchClause = andSearchClause.ToString()

            ' DialogResult is set before Close so that a caller using ShowDialog gets OK and knows
            ' SearchClause is ready.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' The message box uses the application's product name as its title.
            MsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.ProductName)
        End Try
    End Sub

    ''' <summary>
    ''' Each checkbox handler enables its text box only while the box is checked. btnOk_Click
    ''' likewise reads a text box only when its checkbox is checked, so text left in a disabled box
    ''' is ignored.
    ''' </summary>
    Private Sub chkSource_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSource.CheckedChanged
        Me.txtSourceValue.Enabled = Me.chkSource.Checked
    End Sub

    Private Sub chkUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUser.CheckedChanged
        Me.txtUserValue.Enabled = Me.chkUser.Checked
    End Sub

    Private Sub chkComputer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkComputer.CheckedChanged
        Me.txtComputerValue.Enabled = Me.chkComputer.Checked
    End Sub

    Private Sub chkCustomInfo1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCustomInfo1.CheckedChanged
        Me.txtCustom1Value.Enabled = Me.chkCustomInfo1.Checked
    End Sub

    Private Sub chkCustomInfo2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCustomInfo2.CheckedChanged
        Me.txtCustom2Value.Enabled = Me.chkCustomInfo2.Checked
    End Sub

    Private Sub chkCustomInfo3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCustomInfo3.CheckedChanged
        Me.txtCustom3Value.Enabled = Me.chkCustomInfo3.Checked
    End Sub

    Private Sub chkCustomInfo4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCustomInfo4.CheckedChanged
        Me.txtCustom4Value.Enabled = Me.chkCustomInfo4.Checked
    End Sub

    ''' <summary>
    ''' When the form is shown with ShowDialog, closing it here returns Cancel, and _searchClause is
    ''' left as it was.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
