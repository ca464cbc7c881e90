' System info entity and its collection, bound to the shared data server. New items get the Added
' row state, and a load that fails is treated as a system that is not initialised.
Imports System.Data.SqlClient

Imports Obtaza.CodeBase.Data

Namespace Security
Public Class SysInfo
    Inherits PersistentSysInfo

End Class

Public Class SysInfos
    Inherits PersistentSysInfoCollection(Of SysInfo)

    Protected Overrides Function AddNewCore() As Object
        Dim item As SysInfo = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub

    Public Overloads Function Load() As Boolean
        Dim Success As Boolean

        Success = MyBase.Load()

        ' A failed base load raises AvSystemNotInitializedException, so a caller that gets a
        ' return value always gets True.
        If Success = False Then
            Throw New Obtaza.CodeBase.AvSystemNotInitializedException
        End If

        Return Success
    End Function

End Class
End Namespace
