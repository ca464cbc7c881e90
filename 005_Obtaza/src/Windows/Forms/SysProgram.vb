Namespace Windows.Forms
Public Class SysProgram
    Inherits PersistentSysProgram

End Class

Public Class SysPrograms
    Inherits PersistentSysProgramCollection(Of SysProgram)

    Protected Overrides Function AddNewCore() As Object
        Dim item As SysProgram = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub
End Class
End Namespace
