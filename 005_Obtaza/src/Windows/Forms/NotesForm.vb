' A dialog that collects a free-text note. The caller sets AllowBlank, then reads or writes the
' text box through Notes. OK checks the text against AllowBlank, and any failure goes to
' HandleError, so the dialog stays open. Cancel closes it with DialogResult.Cancel.
Imports System.ComponentModel
Namespace Windows.Forms
Public Class NotesForm
    Inherits Obtaza.Windows.Forms.BaseForm


    Private _allowBlank As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property AllowBlank() As Boolean
        Get
            Return _allowBlank
        End Get
        Set(ByVal value As Boolean)
            _allowBlank = value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return txtNotes.Text
        End Get
        Set(ByVal value As String)
            txtNotes.Text = value
        End Set
    End Property

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        Try
            Me.CursorBusy()
            ' IsNullOrEmpty counts only an empty box as blank, so a note of spaces passes. The
            ' exception lands in the Catch below, so no DialogResult is set and the form stays
            ' open for another try.
            If String.IsNullOrEmpty(txtNotes.Text) AndAlso Not _allowBlank Then
                Throw New Exception("Please enter a note, blank entry is not allowed for this operation")
            End If
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            Me.CursorDefault()
        End Try
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
End Namespace
