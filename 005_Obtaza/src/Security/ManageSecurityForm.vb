' A Windows form that serves as a console for security administration. On load it requires an
' active security token, copies its title into the caption and subscribes to the navigation bar.
' Each recognised link click builds the matching list control, initializes it and swaps it into
' the container panel, disposing whatever was shown before.
Imports DevExpress.XtraNavBar

Namespace Security
Public Class ManageSecurityForm
   Inherits Obtaza.Windows.Forms.BaseForm

   ''' <summary>
   ''' Default caption; Load copies ConsoleTitle into Text, so a new value must be set before the
   ''' form loads to be shown.
   ''' </summary>
   Private _rootNodeTitle As String = "Security Management Console"
   Public Property ConsoleTitle() As String
      Get
         Return Me._rootNodeTitle
      End Get
      Set(ByVal value As String)
         _rootNodeTitle = value
      End Set
   End Property

   Public Sub New()

      ' Licence keys are assigned before InitializeComponent, so they are already in place when
      ' the designer code creates its controls.
      Xceed.Grid.Licenser.LicenseKey = CodeBase.XceedLicencer.GridLicense
      Xceed.Editors.Licenser.LicenseKey = CodeBase.XceedLicencer.EditorsLicense
      Xceed.SmartUI.Licenser.LicenseKey = CodeBase.XceedLicencer.SmartUILicense

      ' This call is required by the designer.
      InitializeComponent()
   End Sub

   Public Overloads Sub InitializeForm(ByVal dialogOnly As Boolean)
      MyBase.InitializeForm(dialogOnly)
   End Sub

   Private Sub ManageSecurityForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ' Throwing here stops Load before the caption is set or the link handler attached, so no
      ' list can be opened without a token.
      If (Application.SecurityToken Is Nothing) Then
         Throw New InvalidOperationException("Active security token is not assigned")
      End If

      Me.Text = ConsoleTitle

      AddHandler navigationControl.LinkClicked, AddressOf navigation_clicked
   End Sub

   Private Sub navigation_clicked(ByVal sender As Object, ByVal e As NavBarLinkEventArgs)
      Try
         CursorBusy()

         ' Dispatch is by link item name; an unrecognised name does nothing and leaves the current
         ' control in place.
         If e.Link.ItemName = "userLink" Then

            Dim userCtrl As New UserListControl
            userCtrl.InitializeControl()
            LoadControl(userCtrl)

         ElseIf e.Link.ItemName = "rolesLink" Then

            Dim rolesCtrl As New RoleListControl
            rolesCtrl.InitializeControl()
            LoadControl(rolesCtrl)

         ElseIf e.Link.ItemName = "featureLink" Then

            Dim featCtrl As New FeatureListControl
            featCtrl.InitializeControl()
            LoadControl(featCtrl)

         ElseIf e.Link.ItemName = "activeUserLink" Then

            Dim ctrl As New ActiveUserListControl
            ctrl.InitializeControl()
            LoadControl(ctrl)
         End If

      Catch exp As Exception
         HandleError(exp)
      Finally
         CursorDefault()
      End Try
   End Sub

   Private Sub LoadControl(ByVal control As UserControl)
      ' Counting down keeps the remaining indices valid if disposing a child also removes it from
      ' the collection.
      For i As Integer = containerPanel.Controls.Count - 1 To 0 Step -1
         containerPanel.Controls(i).Dispose()
      Next
      containerPanel.Controls.Clear()
      containerPanel.Controls.Add(control)
      ' Docking to Fill makes the new control take up the whole panel.
      control.Dock = DockStyle.Fill
      control.BringToFront()
   End Sub

   Private Sub mnuMenuSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Me.Cursor = Cursors.WaitCursor
      Try

      Catch ex As Exception
         HandleError(ex)
      Finally
         Me.Cursor = Cursors.Default
      End Try
   End Sub

   Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
      ' close
      Me.Close()
   End Sub
End Class
End Namespace
