' Tab page that hosts one QueryViewer, which fills the page, and forwards file and query
' operations to it. The constructor only sets the name and caption. One InitializePage overload
' must run before FilePath, IsDirty, OpenFile, ExecuteQuery, AppendQuery or SaveFile, because each
' of these uses the viewer that InitializePage creates.
Imports Obtaza
Namespace Global.IXREREX.Controls
    Friend Class QueryTabPage : Inherits DevExpress.XtraTab.XtraTabPage

#Region "Protected Members"
        Private _queryViewer As QueryViewer
        Private _name As String
#End Region

#Region "Class Properties"


        ''' <summary>
        ''' QueryName is kept apart from the caption. OpenFile and SaveFile change Text to the file
        ''' name, but QueryName keeps the value it was given.
        ''' </summary>
        Public Property QueryName() As String
            Get
                Return Me._name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        Public ReadOnly Property FilePath() As String
            Get
                Return _queryViewer.FilePath
            End Get
        End Property

        Public ReadOnly Property IsDirty() As Boolean
            Get
                Return _queryViewer.IsDirty
            End Get
        End Property

#End Region

#Region "Constructor"

        Sub New(ByVal name As String)
            _name = name
            Me.Text = name
        End Sub

#End Region

#Region "Class Methods"

#Region "Intialization"

        Sub InitializePage()
            ' Starts the viewer with empty SQL.
            InitializePage(String.Empty)
        End Sub

        Sub InitializePage(ByVal sql As String)
            _queryViewer = New QueryViewer()
            _queryViewer.Dock = DockStyle.Fill
            Me.Controls.Add(_queryViewer)
            _queryViewer.InitializeControl(sql)
        End Sub

#End Region

        Sub OpenFile(ByVal filePath As String)
            ' The caption becomes the file name without its folder and is set before the viewer
            ' loads the file.
            Me.Text = IO.Path.GetFileName(filePath)
            _queryViewer.OpenFile(filePath)
        End Sub

        Sub ExecuteQuery()
            _queryViewer.ExecuteQuery()
        End Sub

        Sub AppendQuery(ByVal sql As String)
            _queryViewer.AppendQuery(sql)
        End Sub

        ''' <summary>
        ''' The caption is reset from the viewer's path after saving, since saving may set or change
        ''' that path; a page never saved keeps its "Query (n)" caption.
        ''' </summary>
        Sub SaveFile()
            _queryViewer.SaveFile()
            If Not String.IsNullOrEmpty(_queryViewer.FilePath) Then Me.Text = IO.Path.GetFileName(_queryViewer.FilePath)
        End Sub

#End Region
    End Class
End Namespace
