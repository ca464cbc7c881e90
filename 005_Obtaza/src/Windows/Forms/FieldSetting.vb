Imports System.Data.SqlClient

Namespace Windows.Forms
Public Class FieldSetting
    Inherits PersistentSysFieldSetting

End Class

Public Class FieldSettings
    Inherits PersistentSysFieldSettingCollection(Of FieldSetting)

    Protected Overrides Function AddNewCore() As Object
        Dim item As FieldSetting = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub

    ''' <summary>
    ''' The tables that have field settings, one name a row in column 0.
    ''' </summary>
    Public Function GetTableNames() As DataTable
        Dim cmd As SqlCommand = PrepareTextCommand(String.Format("Select Distinct TableName From {0} Order By TableName", _tableName))
        Return FillDataAdapter("TableNames", cmd)
    End Function

    ''' <summary>
    ''' The settings of one table in the order of their position.
    ''' </summary>
    Public Overloads Function Load(ByVal tableName As String) As Boolean
        Dim cmd As SqlCommand = PrepareTextCommand(String.Format("Select * From {0} Where TableName = @TableName Order By VisibleIndex", _tableName))
        cmd.Parameters.AddWithValue("@TableName", tableName)
        Return Load(cmd)
    End Function
End Class
End Namespace
