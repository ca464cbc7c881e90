' Application entry point: sets up visual styles and text rendering, assigns the Xceed grid and
' editor license keys, and then builds MainForm, calls InitializeForm and runs its message loop.
Imports Obtaza
Namespace Global.IXREREX
Friend Module Program
    ''' <summary>
    ''' The main entry point for the application.
    ''' </summary>
    <STAThread()> _
    Sub Main()


        Try
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            Xceed.Grid.Licenser.LicenseKey = Obtaza.CodeBase.XceedLicencer.GridLicense
            Xceed.Editors.Licenser.LicenseKey = Obtaza.CodeBase.XceedLicencer.EditorsLicense

            Dim frm As New MainForm
            frm.InitializeForm()
            Application.Run(frm)

        Catch ex As Exception

            ' Any startup exception is shown in an error box.
            Obtaza.Windows.Forms.MyMessageBox.ErrorBox(ex.Message)

        End Try

    End Sub
End Module
End Namespace
