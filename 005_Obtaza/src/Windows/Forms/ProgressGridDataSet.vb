Namespace Windows.Forms
''' <summary>
''' The steps ProgressGrid shows: table ProcessInfo with ProcessId (numbered from 0 as rows are
''' added), Action, Status and Message.
''' </summary>
Public Class ProgressGridDataSet
    Inherits DataSet

    Private ReadOnly _processInfo As New ProcessInfoDataTable

    Public Sub New()
        Me.DataSetName = "ProgressGridDataSet"
        Me.Tables.Add(_processInfo)
    End Sub

    Public ReadOnly Property ProcessInfo() As ProcessInfoDataTable
        Get
            Return _processInfo
        End Get
    End Property

    Public Class ProcessInfoDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("ProcessInfo")
            Columns.Add("ProcessId", GetType(Integer)).AutoIncrement = True
            Columns.Add("Action", GetType(String))
            Columns.Add("Status", GetType(String))
            Columns.Add("Message", GetType(String))
        End Sub

        Public Function AddProcessInfoRow(ByVal action As String, ByVal status As String, ByVal message As String) As DataRow
            Return Rows.Add(Nothing, action, status, message)
        End Function
    End Class
End Class
End Namespace
