' Tab control whose pages are query editors. It creates them empty, from SQL text or from a file,
' gives each a caption no other page has, and saves one or all of them. GetNewQueryTabPageName
' builds captions by checking the Text of existing pages through IsQueryTabPageNameUnique. Every
' loop casts each page to QueryTabPage, so only such pages should be added.
Imports Obtaza
Imports System.Windows.Forms
Imports DevExpress.XtraTab

Namespace Global.IXREREX.Controls

Class QueryTabControl
    Inherits DevExpress.XtraTab.XtraTabControl

    Public Sub New()
        MyBase.New()
    End Sub

    Public Shadows Property SelectedTabPage() As QueryTabPage
        Get
            ' CType throws if the selected page is some other tab page type, and passes Nothing
            ' through when no page is selected.
            Return CType(MyBase.SelectedTabPage, QueryTabPage)
        End Get
        Set(ByVal value As QueryTabPage)
            MyBase.SelectedTabPage = value
        End Set
    End Property

    ''' <summary>
    ''' Kept separate from the constructor, so the header buttons appear only once the owner calls
    ''' this.
    ''' </summary>
    Public Sub InitializeControl()
        HeaderButtons = DevExpress.XtraTab.TabButtons.Prev Or DevExpress.XtraTab.TabButtons.Next Or _
            DevExpress.XtraTab.TabButtons.Close
    End Sub

    Public Sub AddQueryPage()
        AddQueryPage(String.Empty, False)
    End Sub

    Public Sub AddQueryPage(ByVal sql As String)
        AddQueryPage(sql, False)
    End Sub

    Public Sub AddQueryPage(ByVal sql As String, ByVal execute As Boolean)
        Dim page As New QueryTabPage(GetNewQueryTabPageName("Query"))
        page.InitializePage(sql)
        TabPages.Add(page)

        SelectedTabPage = page

        ' The page is added and selected before it runs, so execution happens on the visible page;
        ' empty SQL is never executed.
        If execute AndAlso Not String.IsNullOrEmpty(sql) Then
            page.ExecuteQuery()
        End If
    End Sub

    Public Sub OpenQueryPage(ByVal filePath As String)
        For Each p As QueryTabPage In TabPages
            If p.FilePath = filePath Then
                ' The page already holding this file is selected before the exception, so it is in
                ' view when the caller catches the error.
                SelectedTabPage = p
                Throw New Exception("File already opened!")
            End If
        Next
        Dim page As New QueryTabPage(GetNewQueryTabPageName("Query"))
        page.InitializePage()
        page.OpenFile(filePath)
        ' This replaces the temporary "Query" caption. The new page is not yet in TabPages, so its
        ' own caption cannot clash with itself.
        page.Text = GetNewQueryTabPageName(IO.Path.GetFileName(filePath))

        TabPages.Add(page)

        SelectedTabPage = page
    End Sub

    Private Function GetNewQueryTabPageName(ByVal baseName As String) As String
        ' "Query" is always numbered, giving "Query (1)", then "Query (2)". A file name such as
        ' "a.sql" is kept if it is free, and otherwise becomes "a.sql (1)".
        If baseName <> "Query" AndAlso IsQueryTabPageNameUnique(baseName) Then Return baseName

        Dim candidateName As String = String.Empty
        Dim i As Integer = 1
        Do
            candidateName = String.Format("{0} ({1})", baseName, i)
            i += 1
        Loop While Not IsQueryTabPageNameUnique(candidateName)

        Return candidateName
    End Function

    Private Function IsQueryTabPageNameUnique(ByVal name As String) As Boolean
        For Each p As QueryTabPage In TabPages
            If p.Text = name Then Return False
        Next
        Return True
    End Function

    Public Sub SaveCurrent()
        If SelectedTabPage Is Nothing Then Return

        SelectedTabPage.SaveFile()
    End Sub

    Public Sub SaveAll()
        For Each p As QueryTabPage In TabPages
            p.SaveFile()
        Next
    End Sub

End Class

End Namespace
