Namespace Windows.Forms
Public Class MailService
    Inherits PersistentAvMailService

End Class

Public Class MailServices
    Inherits PersistentAvMailServiceCollection(Of MailService)

    ''' <summary>
    ''' New items are marked Added, so the setup form's Save inserts them.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim item As MailService = MyBase.AddNewCore
        item.RowState = DataRowState.Added
        Return item
    End Function

    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub
End Class
End Namespace
