' Exposes a fixed set of icons embedded in the project's resources as shared read-only properties.
' Each getter reads straight through the generated My.Resources class, so callers need no resource
' names.
Imports System.Drawing
Public Class MyIcons
    Shared ReadOnly Property PrintIcon() As Icon
        Get
            ' The Global qualifier anchors the lookup at the Obtaza.CodeBase root namespace, so a
            ' nearer My namespace cannot shadow it.
            Return Global.Obtaza.CodeBase.My.Resources.Resources.Print
        End Get
    End Property
    Shared ReadOnly Property PreviewIcon() As Icon
        Get
            Return Global.Obtaza.CodeBase.My.Resources.Resources.PrintPreview
        End Get
    End Property
    Shared ReadOnly Property ExportToExcelIcon() As Icon
        Get
            Return Global.Obtaza.CodeBase.My.Resources.Resources.ExportToExcel
        End Get
    End Property
    Shared ReadOnly Property PdfIcon() As Icon
        Get
            Return Global.Obtaza.CodeBase.My.Resources.Resources.Pdf
        End Get
    End Property
    Shared ReadOnly Property EmailIcon() As Icon
        Get
            Return Global.Obtaza.CodeBase.My.Resources.Resources.Email
        End Get
    End Property
    Shared ReadOnly Property OutlookIcon() As Icon
        Get
            Return Global.Obtaza.CodeBase.My.Resources.Resources.Outlook
        End Get
    End Property

End Class
