' Declares a class in the Diagnostics namespace that has no members.
Namespace Diagnostics
Public Class EventViewerFilterForm

End Class
End Namespace
