Imports System.Configuration
Imports Obtaza.Data.Core
Imports Obtaza.Security

<Assembly: System.Reflection.AssemblyProduct("ObtazaExample")>

' The host's part for the Obtaza library: its connection from App.config, the DataServer holders, the login and
' its token, then a window whose menu opens the library's screens.
Module Program
    Sub Main(ByVal args As String())
        System.Windows.Forms.Application.EnableVisualStyles()
        ' An error a screen leaves unhandled is shown, and the window stays open.
        AddHandler System.Windows.Forms.Application.ThreadException, Sub(s, e) MessageBox.Show(e.Exception.Message, "ObtazaExample", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Dim server As New ServerConnection With {.ConnectionString = ConfigurationManager.ConnectionStrings("Obtaza").ConnectionString}
        Obtaza.Security.Application.DataServer = server
        Obtaza.Diagnostics.Application.DataServer = server
        Obtaza.Windows.Forms.Application.DataServer = server
        Dim manager As New SecurityManager
        Do
            Dim name As String = If(args.Length > 1, args(0), Nothing), password As String = If(args.Length > 1, args(1), Nothing)
            If name Is Nothing AndAlso Not LoginForm.Ask(name, password) Then Return
            Try
                Obtaza.Security.Application.SecurityToken = CType(manager.LoginUser(name, password), SecurityToken)
                Exit Do
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Log in", MessageBoxButtons.OK, MessageBoxIcon.Error)
                If args.Length > 1 Then Environment.Exit(1)
            End Try
        Loop
        Try
            System.Windows.Forms.Application.Run(New MainForm)
        Finally
            manager.LogOutUser(Obtaza.Security.Application.SecurityToken)
        End Try
    End Sub
End Module
