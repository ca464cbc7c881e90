Namespace CodeBase
    ''' <summary>
    ''' Public access to the embedded icons. My.Resources is Friend, so other assemblies can reach
    ''' these icons only through this class.
    ''' </summary>
    Public Class MyIcons
        Public Shared ReadOnly Property PrintIcon() As Drawing.Icon
            Get
                Return My.Resources.Print
            End Get
        End Property
        Public Shared ReadOnly Property PreviewIcon() As Drawing.Icon
            Get
                Return My.Resources.PrintPreview
            End Get
        End Property
        Public Shared ReadOnly Property ExportToExcelIcon() As Drawing.Icon
            Get
                Return My.Resources.ExportToExcel
            End Get
        End Property
        Public Shared ReadOnly Property PdfIcon() As Drawing.Icon
            Get
                Return My.Resources.Pdf
            End Get
        End Property
        Public Shared ReadOnly Property EmailIcon() As Drawing.Icon
            Get
                Return My.Resources.Email
            End Get
        End Property
        Public Shared ReadOnly Property OutlookIcon() As Drawing.Icon
            Get
                Return My.Resources.Outlook
            End Get
        End Property
    End Class
End Namespace
