' Lists the Sage companies found under a given path, lets the user pick one and log in, and
' remembers the pick per Windows user. InitializeForm must run before the form is shown: it
' replaces the shared MySage.SageApplication, fills the list through that instance's listing
' engine, then restores the last selection from a small text file. OK opens SageLoginForm, which
' connects the shared instance. The selected company path is written back to the file when the
' form closes.
Imports SageDataObject250
Imports System.IO
Imports System.Windows.Forms

Public Class SageCompanyForm
    Inherits Obtaza.Windows.Forms.BaseForm

#Region " Properties "
    ''SageApplication
    Public ReadOnly Property SageApplication() As SageApplication
        Get
            ' Returns the shared instance, so all forms see the same connection.
            Return MySage.SageApplication
        End Get
    End Property
#End Region

#Region " Methods "
    Public Sub InitializeForm(ByVal path As String)

        '' Create a sage application reference.
        MySage.SageApplication = New SageApplication

        '' lstCompany
        Me.lstCompany.HideSelection = False
        Me.lstCompany.Items.Clear()
        Dim companies As Companies = MySage.SageApplication.Line50SDOEngine.GetCompanies(path)

        ' The collection is walked as a cursor; MoveNext returns Nothing past the end, which ends
        ' the loop.
        Dim sageCompany As Company = companies.MoveFirst

        Do While Not sageCompany Is Nothing
            ' Entries whose name reads "cannot open setup.dta" in any case are left out of the
            ' list.
            If sageCompany.Name.Trim.ToLower <> "cannot open setup.dta" Then
                Dim item As New ListViewItem(sageCompany.Name.Trim)
                ' Overwrites the trimmed text with the raw name; the CompanyName setter trims it
                ' later anyway.
                item.Text = sageCompany.Name
                ' Sub-item 1 holds the trimmed company path, which is both the remembered value
                ' and what the login connects with.
                item.SubItems.Add(sageCompany.Path.Trim)
                item.Tag = companies

                lstCompany.Items.Add(item)
            End If
            sageCompany = companies.MoveNext
        Loop

        '' Now try to find the last selected company
        Me.SelectRememberedCompany()
    End Sub

    '' GetSelectedCompanyFileName
    Private Function GetSelectedCompanyFileName()
        ' Creates the folder on demand; any failure returns an empty string, which makes the read
        ' or write throw into their own catch handlers.
        Try
            ' One file per Windows user in a machine-wide folder. For user Admin it is
            ' ...\ObderixCloud\temp\sage50-sel-c_Admin.ini.
            Dim fld As String = String.Format("{0}\ObderixCloud\temp", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))
            If (Not Directory.Exists(fld)) Then
                Directory.CreateDirectory(fld)
            End If

            fld = String.Format("{0}\sage50-sel-c_{1}.ini", fld, Environment.UserName)
            Return fld
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    '' SelectRememberedCompany
    Private Sub SelectRememberedCompany()
        Try
            Dim company As String = File.ReadAllText(Me.GetSelectedCompanyFileName().ToString).Trim
            For Each item As ListViewItem In Me.lstCompany.Items
                ' Exact, case-sensitive match against the stored path.
                If item.SubItems(1).Text = company Then
                    item.Selected = True
                    Exit Sub
                End If
            Next
            '' If no company was recorded, select the first one.
            If Me.lstCompany.Items.Count > 0 Then
                Me.lstCompany.Items(0).Selected = True
            End If
        Catch ex As Exception
            '' If no company was recorded, select the first one.
            If Me.lstCompany.Items.Count > 0 Then
                Me.lstCompany.Items(0).Selected = True
            End If
        End Try
    End Sub
#End Region

#Region " Events "
    '' SageCompanyForm_FormClosing
    Private Sub SageCompanyForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Errors are swallowed so closing is never blocked by the settings file.
        Try
            Dim fileName As String = Me.GetSelectedCompanyFileName().ToString
            If Me.lstCompany.SelectedItems.Count > 0 Then
                Dim company As String = Me.lstCompany.SelectedItems(0).SubItems(1).Text
                File.WriteAllText(fileName, company)
            End If
        Catch ex As Exception
            '' Ignore any exceptions
        End Try
    End Sub

    '' Button Ok Click
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Me.CursorBusy()
            ' With no company selected, the button does nothing. Finally still restores the
            ' cursor.
            If Me.lstCompany.Items.Count = 0 Then
                Return
            End If
            If Me.lstCompany.SelectedItems.Count = 0 Then
                Return
            End If
            Using login As New SageLoginForm
                ' Passes the path, not the display name, as the login form's companyName argument.
                login.InitializeForm(MySage.SageApplication, Me.lstCompany.SelectedItems(0).SubItems(1).Text)
                If login.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    '' Set Company Name
                    MySage.SageApplication.CompanyName = Me.lstCompany.SelectedItems(0).Text

                    '' Set Result as Ok
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                End If
            End Using
        Catch ex As Exception
            ' Connection errors are handled inside the login form, so this catches form-level
            ' failures.
            Me.HandleError(ex)
        Finally
            Me.CursorDefault()
        End Try
    End Sub

    '' Button Cancel Click
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            Me.HandleError(ex)
        End Try
    End Sub

    '' Mouse Double Click
    Private Sub lstCompany_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstCompany.MouseDoubleClick
        ' Double-clicking reuses the OK path, including the login dialog.
        Me.btnOk.PerformClick()
    End Sub
#End Region

End Class
