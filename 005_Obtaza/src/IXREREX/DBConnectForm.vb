' Lets the user choose an Access .accdb database and password, checks that they open over OLE DB,
' and then passes the same path and password to ComponentManager.ConnectToDababase. The
' constructor wires the browse button. Either InitializeForm overload can preload the path box.
' The connect handler reads the path box and password box at click time.
Imports Obtaza
Imports Obtaza.Windows

Namespace Global.IXREREX
Public Class DBConnectForm

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()

        ' The browse handler is attached once here, so every InitializeForm overload gets it.
        AddHandler databasePathButtonEdit.ButtonClick, AddressOf Me.databasePathButtonEdit_ButtonClick
    End Sub

    ''' <summary>
    ''' Initializes the form.
    ''' </summary>
    Public Sub InitializeForm()
        ' Passing an empty string skips the existence check in the other overload and clears the
        ' path box.
        Me.InitializeForm(String.Empty)
    End Sub

#Region " Event Handling "

    Private Sub databasePathButtonEdit_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        Try
            Me.CursorBusy()

            Using openFileDialog As OpenFileDialog = New OpenFileDialog()
                openFileDialog.Filter = "Access Database (*.accdb)|*.accdb"

                ' The text is only replaced when the user confirms, so cancelling keeps the
                ' previous path.
                If openFileDialog.ShowDialog = DialogResult.OK Then
                    Me.databasePathButtonEdit.Text = openFileDialog.FileName
                End If
            End Using
        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            Me.CursorDefault()
        End Try
    End Sub

    Public Sub InitializeForm(ByVal databasePath As String)
        ' A null or empty path is allowed, so the form can open blank. A non-empty path to a
        ' missing file throws before the text box changes, and the message puts a blank line
        ' before the path.
        If (Not String.IsNullOrEmpty(databasePath)) AndAlso (Not System.IO.File.Exists(databasePath)) Then
            Throw New Exception(String.Format("Could not find database file: {0}{0}{1}", Environment.NewLine, databasePath))
        End If

        Me.databasePathButtonEdit.Text = databasePath
    End Sub

    Private Sub connectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.CursorBusy()

            Dim dbc As New Obtaza.Data.Core.OleDbServerConnection
            ' Setting values through the builder quotes any path or password that contains
            ' semicolons or quotes.
            Dim connBuilder As New System.Data.OleDb.OleDbConnectionStringBuilder("Provider=Microsoft.ACE.OLEDB.12.0;")
            connBuilder.DataSource = Me.databasePathButtonEdit.Text
            connBuilder("Jet OLEDB:Database Password") = Me.passwordTextEdit.Text
            Dim connString As String = connBuilder.ConnectionString

            dbc.ConnectionString = connString
            ' A wrong path or password fails here, so HandleError reports it, ComponentManager is
            ' not called, and DialogResult stays unset.
            dbc.Open()

            ComponentManager.ConnectToDababase(Me.databasePathButtonEdit.Text, Me.passwordTextEdit.Text)

            ' For a form shown with ShowDialog, this closes it and tells the caller the connection
            ' succeeded.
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
