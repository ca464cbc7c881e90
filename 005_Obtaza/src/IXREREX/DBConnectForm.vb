Imports Obtaza
Imports Obtaza.Windows

Namespace Global.IXREREX
Public Class DBConnectForm

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Initializes the form.
    ''' </summary>
    Public Sub InitializeForm()
        Me.InitializeForm(String.Empty)

        ' The browse handler is attached only here, not by the overload taking a path, and each
        ' call adds one more.
        AddHandler databasePathButtonEdit.ButtonClick, AddressOf Me.databasePathButtonEdit_ButtonClick
    End Sub

#Region " Event Handling "

    Private Sub databasePathButtonEdit_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        Try
            Me.CursorBusy()

            Dim openFileDialog As OpenFileDialog = New OpenFileDialog()
            openFileDialog.Filter = "Access Database (*.accdb)|*.accdb"

            If openFileDialog.ShowDialog = DialogResult.OK Then
                Me.databasePathButtonEdit.Text = openFileDialog.FileName
            End If
        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            Me.CursorDefault()
        End Try
    End Sub

    Public Sub InitializeForm(ByVal databasePath As String)
        ' An empty path is accepted. A missing file throws before the field changes.
        If (Not String.IsNullOrEmpty(databasePath)) AndAlso (Not System.IO.File.Exists(databasePath)) Then
            Throw New Exception(String.Format("Could not find database file: {0}{0}{1}", Environment.NewLine, databasePath))
        End If

        Me.databasePathButtonEdit.Text = databasePath
    End Sub

    Private Sub connectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.CursorBusy()

            Dim dbc As New Obtaza.Data.Core.OleDbServerConnection
            Dim connString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Jet OLEDB:Database Password={1};"
            connString = String.Format(connString, Me.databasePathButtonEdit.Text, Me.passwordTextEdit.Text)

            dbc.ConnectionString = connString
            ' Test-opens the database first; if this throws, the application is never connected
            ' and the dialog stays open for another try.
            dbc.Open()

            ComponentManager.ConnectToDababase(Me.databasePathButtonEdit.Text, Me.passwordTextEdit.Text)

            ' Reached only when both opens succeed; setting DialogResult closes the modal dialog.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            Me.CursorDefault()
        End Try
    End Sub

#End Region

End Class
End Namespace
