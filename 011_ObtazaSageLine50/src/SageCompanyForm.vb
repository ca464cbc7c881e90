' Lets the user pick a company that the Sage engine reports under a given path, then log into it.
' InitializeForm must run first. It creates a new SageApplication in MySage and lists each
' company's name with its path in a second column. It then preselects the company whose path was
' saved last time, or else the first row. OK or a double-click opens the login form for the
' selected path, and closing the form saves the selected path to a per-user file for the next
' InitializeForm.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.IO

Public Class SageCompanyForm
    Inherits Obtaza.Windows.Forms.BaseForm

#Region " Private Variables "
#End Region

#Region " Constructor "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

#Region " Public "
    Public ReadOnly Property SageApplication() As SageApplication
        Get
            ' The same instance that InitializeForm creates is shared through MySage with the
            ' login step.
            Return MySage.SageApplication
        End Get
    End Property

    Public Sub InitializeForm( _
      ByVal path As String)
        'step 1.  initialize line control
        MySage.SageApplication = New SageApplication()

        'step 2.  Fill list box with sage companies on system
        lstCompany.HideSelection = False
        ' Clearing first keeps repeated calls from duplicating rows.
        lstCompany.Items.Clear()
        'fill data grid view with company information
        Dim companies As SageDataObject220.Companies = _
        MySage.SageApplication.Line50SDOEngine.GetCompanies(path)
        ' Walks the collection with MoveFirst/MoveNext until Nothing comes back, so an empty
        ' collection adds no rows.
        Dim objCompany As SageDataObject220.Company = companies.MoveFirst()
        While (objCompany IsNot Nothing)
            ' Rows whose trimmed, lower-cased name equals "cannot open setup.dta" are skipped and
            ' never offered for selection.
            If objCompany.Name.Trim().ToLower() <> "cannot open setup.dta" Then
                Dim item As New ListViewItem(objCompany.Name.Trim())
                ' Text is reset to the untrimmed name, replacing the trimmed value given to the
                ' constructor.
                item.Text = objCompany.Name
                ' SubItems(1) holds the trimmed path that the remember, save and login steps read.
                item.SubItems.Add(objCompany.Path.Trim())
                ' Every row's Tag refers to the same Companies collection.
                item.Tag = companies
                lstCompany.Items.Add(item)
            End If
            objCompany = companies.MoveNext()
        End While

        ' Must run after the list is filled, since it matches against the rows.
        SelectRememberedCompany()
    End Sub

    ''' <summary>
    ''' Returns a per-user file, e.g.
    ''' CommonApplicationData\ObderixCloud\temp\sage50-sel-c_&lt;user&gt;.ini, or an empty string
    ''' if the folder cannot be made.
    ''' </summary>
    Private Function GetSelectedCompanyFileName()
        Try
            Dim RepFolder As String = String.Format("{0}\ObderixCloud\temp", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))
            If Directory.Exists(RepFolder) = False Then
                Directory.CreateDirectory(RepFolder)
            End If
            ' Appending Environment.UserName keeps one file per user inside the shared folder.
            RepFolder = String.Format("{0}\sage50-sel-c_{1}.ini", RepFolder, Environment.UserName)
            Return RepFolder
        Catch ex As Exception
            ' The caller's file call then fails and its own Catch takes over.
            Return String.Empty
        End Try
    End Function

    Private Sub SelectRememberedCompany()
        Try
            Dim FullName As String = GetSelectedCompanyFileName()
            ' A missing or unreadable file throws here, and the Catch selects the first row
            ' instead.
            Dim companyPath As String = File.ReadAllText(FullName).Trim()

            For Each it As ListViewItem In lstCompany.Items
                ' Exact, case-sensitive comparison, with both sides trimmed, so stray whitespace
                ' in the file does not block a match.
                If it.SubItems(1).Text = companyPath Then
                    it.Selected = True
                    Exit Sub
                End If
            Next

            ' Reached when no row matches the saved path.
            If lstCompany.Items.Count > 0 Then lstCompany.Items(0).Selected = True
        Catch ex As Exception
            If lstCompany.Items.Count > 0 Then lstCompany.Items(0).Selected = True
        End Try
    End Sub

    Private Sub SageCompanyForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim FullName As String = GetSelectedCompanyFileName()
            ' Saved on every close, whether by OK, Cancel or the window box; with nothing selected
            ' the old file stays as it was.
            If lstCompany.SelectedItems.Count > 0 Then
                Dim companyPath As String = lstCompany.SelectedItems(0).SubItems(1).Text
                ' The file holds only the path, and errors are swallowed so closing still
                ' proceeds.
                File.WriteAllText(FullName, companyPath)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Form Events "

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            CursorBusy()
            ' With no rows or no selection nothing happens, and Finally still restores the cursor.
            If lstCompany.Items.Count = 0 Then
                Return
            End If
            If lstCompany.SelectedItems.Count = 0 Then
                Return
            End If
            'login for specific company
            Using loginForm As New SageLoginForm()
                loginForm.InitializeForm(MySage.SageApplication, _
                  lstCompany.SelectedItems(0).SubItems(1).Text)
                ' Only an OK from the login dialog sets this form's DialogResult to OK and closes
                ' it; otherwise this form stays open for another choice.
                If loginForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    'login successful
                    MySage.SageApplication.CompanyName = lstCompany.SelectedItems(0).Text
                    DialogResult = System.Windows.Forms.DialogResult.OK
                End If
            End Using
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            HandleError(ex)
        End Try
    End Sub

#End Region

    Private Sub lstCompany_MouseDoubleClick(ByVal sender As System.Object, ByVal e As MouseEventArgs) Handles lstCompany.MouseDoubleClick
        ' Double-clicking a row runs the OK handler, including the login.
        btnOk.PerformClick()
    End Sub

End Class
