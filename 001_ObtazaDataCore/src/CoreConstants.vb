''' <summary>
''' An empty class flagged obsolete; it declares no members.
''' </summary>
<Obsolete()> Public Class CoreConstants

End Class
