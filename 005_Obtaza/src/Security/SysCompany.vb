' Company entity and its collection, bound to the application's shared data server. Items created
' through AddNewCore are given the Added row state.
Imports System.Data.SqlClient

Imports Obtaza.CodeBase.Data

Namespace Security
Public Class SysCompanies
    Inherits PersistentSysCompanyCollection(Of SysCompany)

    Protected Overrides Function AddNewCore() As Object
        Dim item As SysCompany = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub
End Class

Public Class SysCompany
    Inherits PersistentSysCompany

End Class
End Namespace
