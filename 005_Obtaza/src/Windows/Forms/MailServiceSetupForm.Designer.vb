Imports DevExpress.XtraEditors
Namespace Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MailServiceSetupForm
    Inherits Obtaza.Windows.Forms.BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MailServiceSetupForm))
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.txtPickupLocation = New DevExpress.XtraEditors.ButtonEdit
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl
        Me.txtPortNumber = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl
        Me.chkUseNetworkCredential = New DevExpress.XtraEditors.CheckEdit
        Me.chkSSL = New DevExpress.XtraEditors.CheckEdit
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl
        Me.cboDelivery = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.txtUserName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.txtExchange = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.txtDomain = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.btnTestEmail = New DevExpress.XtraEditors.SimpleButton
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.chkHtmlMailFormat = New DevExpress.XtraEditors.CheckEdit
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl
        Me.txtCc = New DevExpress.XtraEditors.TextEdit
        Me.txtMessage = New DevExpress.XtraEditors.MemoEdit
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.txtSubject = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.txtFrom = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.txtTo = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtPickupLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPortNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseNetworkCredential.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSSL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDelivery.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExchange.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDomain.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.chkHtmlMailFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMessage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.txtPickupLocation)
        Me.GroupControl1.Controls.Add(Me.TextEdit1)
        Me.GroupControl1.Controls.Add(Me.LabelControl14)
        Me.GroupControl1.Controls.Add(Me.txtPortNumber)
        Me.GroupControl1.Controls.Add(Me.LabelControl13)
        Me.GroupControl1.Controls.Add(Me.chkUseNetworkCredential)
        Me.GroupControl1.Controls.Add(Me.chkSSL)
        Me.GroupControl1.Controls.Add(Me.LabelControl12)
        Me.GroupControl1.Controls.Add(Me.cboDelivery)
        Me.GroupControl1.Controls.Add(Me.LabelControl5)
        Me.GroupControl1.Controls.Add(Me.txtPassword)
        Me.GroupControl1.Controls.Add(Me.LabelControl4)
        Me.GroupControl1.Controls.Add(Me.txtUserName)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.txtExchange)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.txtDomain)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(556, 234)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Server Information"
        '
        'txtPickupLocation
        '
        Me.txtPickupLocation.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "PickUpLocation", True))
        Me.txtPickupLocation.EditValue = "\\server\c$\Inetpub\mailroot\pickup"
        Me.txtPickupLocation.Enabled = False
        Me.txtPickupLocation.Location = New System.Drawing.Point(104, 206)
        Me.txtPickupLocation.Name = "txtPickupLocation"
        Me.txtPickupLocation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.txtPickupLocation.Properties.NullValuePrompt = "select a file to attach"
        Me.txtPickupLocation.Size = New System.Drawing.Size(443, 20)
        Me.txtPickupLocation.TabIndex = 9
        '
        'BindingSource1
        '
        Me.BindingSource1.DataSource = GetType(MailService)
        '
        'TextEdit1
        '
        Me.TextEdit1.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "ServiceName", True))
        Me.TextEdit1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BindingSource1, "ServiceName", True))
        Me.TextEdit1.Location = New System.Drawing.Point(104, 26)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Properties.NullValuePrompt = "enter domain name here"
        Me.TextEdit1.Size = New System.Drawing.Size(359, 20)
        ToolTipTitleItem1.Text = "Service Name"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Enter a name for this mail service. "
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.TextEdit1.SuperTip = SuperToolTip1
        Me.TextEdit1.TabIndex = 0
        '
        'LabelControl14
        '
        Me.LabelControl14.Location = New System.Drawing.Point(7, 29)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(69, 13)
        Me.LabelControl14.TabIndex = 13
        Me.LabelControl14.Text = "Service Name:"
        '
        'txtPortNumber
        '
        Me.txtPortNumber.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BindingSource1, "PortNumber", True))
        Me.txtPortNumber.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "PortNumber", True))
        Me.txtPortNumber.EditValue = "25"
        Me.txtPortNumber.Location = New System.Drawing.Point(420, 52)
        Me.txtPortNumber.Name = "txtPortNumber"
        Me.txtPortNumber.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.txtPortNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.txtPortNumber.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.txtPortNumber.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtPortNumber.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtPortNumber.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtPortNumber.Properties.MaxLength = 5
        Me.txtPortNumber.Properties.NullText = "25"
        Me.txtPortNumber.Size = New System.Drawing.Size(43, 20)
        ToolTipTitleItem2.Text = "Username"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Enter the mailbox username who is configured on the exchange server to send email" & _
            "s"
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.txtPortNumber.SuperTip = SuperToolTip2
        Me.txtPortNumber.TabIndex = 2
        Me.txtPortNumber.ToolTipTitle = "enter your outlook username or windows username"
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(390, 55)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(24, 13)
        Me.LabelControl13.TabIndex = 12
        Me.LabelControl13.Text = "Port:"
        '
        'chkUseNetworkCredential
        '
        Me.chkUseNetworkCredential.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "UseNetworkCredential", True))
        Me.chkUseNetworkCredential.EditValue = True
        Me.chkUseNetworkCredential.Location = New System.Drawing.Point(104, 78)
        Me.chkUseNetworkCredential.Name = "chkUseNetworkCredential"
        Me.chkUseNetworkCredential.Properties.Caption = "Use network credential"
        Me.chkUseNetworkCredential.Size = New System.Drawing.Size(129, 18)
        ToolTipTitleItem3.Text = "User Network Credentials"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Check this box if you would like to configure mail to use the credential of the u" & _
            "ser logged in to send out email. If you wish to provide a different username and" & _
            " password, uncheck the box"
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.chkUseNetworkCredential.SuperTip = SuperToolTip3
        Me.chkUseNetworkCredential.TabIndex = 3
        '
        'chkSSL
        '
        Me.chkSSL.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "SSLEnabled", True))
        Me.chkSSL.Location = New System.Drawing.Point(388, 182)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Properties.Caption = "SSL Enabled"
        Me.chkSSL.Size = New System.Drawing.Size(128, 18)
        Me.chkSSL.TabIndex = 8
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(7, 209)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(73, 13)
        Me.LabelControl12.TabIndex = 10
        Me.LabelControl12.Text = "Pickup Location"
        '
        'cboDelivery
        '
        Me.cboDelivery.DataBindings.Add(New System.Windows.Forms.Binding("SelectedIndex", Me.BindingSource1, "DeliveryMethod", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, "0"))
        Me.cboDelivery.EditValue = "Network"
        Me.cboDelivery.Location = New System.Drawing.Point(104, 180)
        Me.cboDelivery.Name = "cboDelivery"
        Me.cboDelivery.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDelivery.Properties.Items.AddRange(New Object() {"Network", "SpecifiedPickupDirectory"})
        Me.cboDelivery.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboDelivery.Size = New System.Drawing.Size(208, 20)
        Me.cboDelivery.TabIndex = 7
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(7, 183)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(82, 13)
        Me.LabelControl5.TabIndex = 8
        Me.LabelControl5.Text = "Delivery Method:"
        '
        'txtPassword
        '
        Me.txtPassword.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "Password", True))
        Me.txtPassword.Enabled = False
        Me.txtPassword.Location = New System.Drawing.Point(104, 154)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(208, 20)
        Me.txtPassword.TabIndex = 6
        Me.txtPassword.ToolTipIconType = DevExpress.Utils.ToolTipIconType.None
        Me.txtPassword.ToolTipTitle = "enter you outlook password"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(7, 157)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl4.TabIndex = 6
        Me.LabelControl4.Text = "Password"
        '
        'txtUserName
        '
        Me.txtUserName.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "UserName", True))
        Me.txtUserName.Enabled = False
        Me.txtUserName.Location = New System.Drawing.Point(104, 128)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(208, 20)
        ToolTipTitleItem4.Text = "Username"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Enter the mailbox username who is configured on the exchange server to send email" & _
            "s"
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.txtUserName.SuperTip = SuperToolTip4
        Me.txtUserName.TabIndex = 5
        Me.txtUserName.ToolTipTitle = "enter your outlook username or windows username"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(7, 131)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "Username:"
        '
        'txtExchange
        '
        Me.txtExchange.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "ServerName", True))
        Me.txtExchange.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BindingSource1, "ServerName", True))
        Me.txtExchange.Location = New System.Drawing.Point(104, 52)
        Me.txtExchange.Name = "txtExchange"
        Me.txtExchange.Properties.NullValuePrompt = "specify name of exchange server"
        Me.txtExchange.Size = New System.Drawing.Size(208, 20)
        ToolTipTitleItem5.Text = "Exchange Server Name"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Enter the name of your exchange server. This can be found using the Tools->Accoun" & _
            "t Settings option within Outlook"
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.txtExchange.SuperTip = SuperToolTip5
        Me.txtExchange.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(7, 55)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(86, 13)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Exchange Server:"
        '
        'txtDomain
        '
        Me.txtDomain.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "DomainName", True))
        Me.txtDomain.Enabled = False
        Me.txtDomain.Location = New System.Drawing.Point(104, 102)
        Me.txtDomain.Name = "txtDomain"
        Me.txtDomain.Properties.NullValuePrompt = "enter domain name here"
        Me.txtDomain.Size = New System.Drawing.Size(208, 20)
        ToolTipTitleItem6.Text = "Domain Name"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Specify the domain name of the network. Some examples of domain names are northwind." & _
            "example, contoso.example etc"
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem6)
        Me.txtDomain.SuperTip = SuperToolTip6
        Me.txtDomain.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(7, 105)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(69, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Domain Name:"
        '
        'btnTestEmail
        '
        Me.btnTestEmail.Location = New System.Drawing.Point(93, 3)
        Me.btnTestEmail.Name = "btnTestEmail"
        Me.btnTestEmail.Size = New System.Drawing.Size(78, 23)
        Me.btnTestEmail.TabIndex = 10
        Me.btnTestEmail.Text = "Test Server..."
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.chkHtmlMailFormat)
        Me.GroupControl2.Controls.Add(Me.LabelControl11)
        Me.GroupControl2.Controls.Add(Me.txtCc)
        Me.GroupControl2.Controls.Add(Me.txtMessage)
        Me.GroupControl2.Controls.Add(Me.LabelControl6)
        Me.GroupControl2.Controls.Add(Me.txtSubject)
        Me.GroupControl2.Controls.Add(Me.LabelControl7)
        Me.GroupControl2.Controls.Add(Me.txtFrom)
        Me.GroupControl2.Controls.Add(Me.LabelControl8)
        Me.GroupControl2.Controls.Add(Me.txtTo)
        Me.GroupControl2.Controls.Add(Me.LabelControl9)
        Me.GroupControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl2.Location = New System.Drawing.Point(0, 234)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(556, 264)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "Mail Delivery Information"
        '
        'chkHtmlMailFormat
        '
        Me.chkHtmlMailFormat.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "IsHtmlBody", True))
        Me.chkHtmlMailFormat.Location = New System.Drawing.Point(104, 243)
        Me.chkHtmlMailFormat.Name = "chkHtmlMailFormat"
        Me.chkHtmlMailFormat.Properties.Caption = "Send email in html format"
        Me.chkHtmlMailFormat.Size = New System.Drawing.Size(240, 18)
        Me.chkHtmlMailFormat.TabIndex = 5
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(7, 82)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(16, 13)
        Me.LabelControl11.TabIndex = 18
        Me.LabelControl11.Text = "Cc:"
        '
        'txtCc
        '
        Me.txtCc.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "CcAddress", True))
        Me.txtCc.Location = New System.Drawing.Point(104, 79)
        Me.txtCc.Name = "txtCc"
        Me.txtCc.Size = New System.Drawing.Size(443, 20)
        Me.txtCc.TabIndex = 2
        '
        'txtMessage
        '
        Me.txtMessage.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "BodyTemplate", True))
        Me.txtMessage.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BindingSource1, "BodyTemplate", True))
        Me.txtMessage.EditValue = ""
        Me.txtMessage.Location = New System.Drawing.Point(104, 131)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(443, 107)
        Me.txtMessage.TabIndex = 4
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(7, 132)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(69, 13)
        Me.LabelControl6.TabIndex = 13
        Me.LabelControl6.Text = "Mail Template:"
        '
        'txtSubject
        '
        Me.txtSubject.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "SubjectTemplate", True))
        Me.txtSubject.EditValue = ""
        Me.txtSubject.Location = New System.Drawing.Point(104, 105)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(443, 20)
        Me.txtSubject.TabIndex = 3
        Me.txtSubject.ToolTipTitle = "enter your outlook username or windows username"
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(7, 106)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(87, 13)
        Me.LabelControl7.TabIndex = 11
        Me.LabelControl7.Text = "Subject Template:"
        '
        'txtFrom
        '
        Me.txtFrom.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "FromAddress", True))
        Me.txtFrom.Location = New System.Drawing.Point(104, 27)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Properties.NullValuePrompt = "enter from address"
        Me.txtFrom.Size = New System.Drawing.Size(443, 20)
        ToolTipTitleItem7.Text = "From Address"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Enter the address to send the email from."
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem7)
        Me.txtFrom.SuperTip = SuperToolTip7
        Me.txtFrom.TabIndex = 0
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(7, 30)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(28, 13)
        Me.LabelControl8.TabIndex = 9
        Me.LabelControl8.Text = "From:"
        '
        'txtTo
        '
        Me.txtTo.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.BindingSource1, "ToAddresss", True))
        Me.txtTo.Location = New System.Drawing.Point(104, 53)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Properties.NullValuePrompt = "enter To address here"
        Me.txtTo.Size = New System.Drawing.Size(443, 20)
        ToolTipTitleItem8.Text = "To Address"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Enter the address to send the email to." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To send to multiple address, separate each" & _
            " address with a semi colon ';'"
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        SuperToolTip8.Items.Add(ToolTipItem8)
        Me.txtTo.SuperTip = SuperToolTip8
        Me.txtTo.TabIndex = 1
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(7, 56)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(16, 13)
        Me.LabelControl9.TabIndex = 7
        Me.LabelControl9.Text = "To:"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnSave)
        Me.PanelControl1.Controls.Add(Me.btnClose)
        Me.PanelControl1.Controls.Add(Me.btnTestEmail)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 498)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(556, 31)
        Me.PanelControl1.TabIndex = 2
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(7, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 23)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save Changes"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(469, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(78, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "Black"
        '
        'MailServiceSetupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(556, 529)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(562, 279)
        Me.Name = "MailServiceSetupForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MailService Configuration"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.txtPickupLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPortNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseNetworkCredential.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSSL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDelivery.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExchange.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDomain.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.chkHtmlMailFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMessage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtExchange As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDomain As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cboDelivery As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtMessage As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSubject As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFrom As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTestEmail As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkSSL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseNetworkCredential As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtPortNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPickupLocation As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents chkHtmlMailFormat As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource

End Class
End Namespace
