' Declares an empty SystemInfoForm class in the Security namespace.
Namespace Security
Public Class SystemInfoForm

End Class
End Namespace
