Namespace Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MailServerTestUserControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSend = New DevExpress.XtraEditors.SimpleButton()
        Me.txtAttachment = New DevExpress.XtraEditors.ButtonEdit()
        Me.chkAttachment = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.txtCc = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.txtMessage = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSubject = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.txtFrom = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.txtTo = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.txtPickupLocation = New DevExpress.XtraEditors.ButtonEdit()
        Me.MailServiceBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtPortNumber = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.chkUseNetworkCredential = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSSL = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.cboDelivery = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtUserName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtExchange = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtDomain = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.txtAttachment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAttachment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMessage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtPickupLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MailServiceBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPortNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseNetworkCredential.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSSL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDelivery.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExchange.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDomain.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.PanelControl1)
        Me.GroupControl2.Controls.Add(Me.txtAttachment)
        Me.GroupControl2.Controls.Add(Me.chkAttachment)
        Me.GroupControl2.Controls.Add(Me.LabelControl11)
        Me.GroupControl2.Controls.Add(Me.txtCc)
        Me.GroupControl2.Controls.Add(Me.LabelControl10)
        Me.GroupControl2.Controls.Add(Me.txtMessage)
        Me.GroupControl2.Controls.Add(Me.LabelControl6)
        Me.GroupControl2.Controls.Add(Me.txtSubject)
        Me.GroupControl2.Controls.Add(Me.LabelControl7)
        Me.GroupControl2.Controls.Add(Me.txtFrom)
        Me.GroupControl2.Controls.Add(Me.LabelControl8)
        Me.GroupControl2.Controls.Add(Me.txtTo)
        Me.GroupControl2.Controls.Add(Me.LabelControl9)
        Me.GroupControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl2.Location = New System.Drawing.Point(0, 205)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(556, 245)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "Delivery Information"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnClose)
        Me.PanelControl1.Controls.Add(Me.btnSend)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(2, 209)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(552, 34)
        Me.PanelControl1.TabIndex = 7
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(472, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(5, 5)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 23)
        Me.btnSend.TabIndex = 0
        Me.btnSend.Text = "Send Mail"
        '
        'txtAttachment
        '
        Me.txtAttachment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAttachment.Enabled = False
        Me.txtAttachment.Location = New System.Drawing.Point(122, 182)
        Me.txtAttachment.Name = "txtAttachment"
        Me.txtAttachment.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtAttachment.Properties.NullValuePrompt = "select a file to attach"
        Me.txtAttachment.Size = New System.Drawing.Size(425, 20)
        Me.txtAttachment.TabIndex = 6
        '
        'chkAttachment
        '
        Me.chkAttachment.Location = New System.Drawing.Point(98, 182)
        Me.chkAttachment.Name = "chkAttachment"
        Me.chkAttachment.Properties.Caption = ""
        Me.chkAttachment.Size = New System.Drawing.Size(18, 18)
        Me.chkAttachment.TabIndex = 5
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
        Me.txtCc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCc.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MailServiceBindingSource, "CcAddress", True))
        Me.txtCc.Location = New System.Drawing.Point(98, 79)
        Me.txtCc.Name = "txtCc"
        Me.txtCc.Size = New System.Drawing.Size(449, 20)
        Me.txtCc.TabIndex = 2
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(7, 184)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl10.TabIndex = 5
        Me.LabelControl10.Text = "Attachment:"
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessage.EditValue = "This is a test email send by the program to verify the configuration. If you have received this email, then you have configured the program correctly to send out email messages."
        Me.txtMessage.Location = New System.Drawing.Point(98, 130)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(449, 46)
        Me.txtMessage.TabIndex = 4
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(7, 132)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl6.TabIndex = 13
        Me.LabelControl6.Text = "Message:"
        '
        'txtSubject
        '
        Me.txtSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubject.EditValue = "Test Email from Program"
        Me.txtSubject.Location = New System.Drawing.Point(98, 103)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(449, 20)
        Me.txtSubject.TabIndex = 3
        Me.txtSubject.ToolTipTitle = "enter your outlook username or windows username"
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(7, 106)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(40, 13)
        Me.LabelControl7.TabIndex = 11
        Me.LabelControl7.Text = "Subject:"
        '
        'txtFrom
        '
        Me.txtFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFrom.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MailServiceBindingSource, "FromAddress", True))
        Me.txtFrom.Location = New System.Drawing.Point(98, 27)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Properties.NullValuePrompt = "enter from address"
        Me.txtFrom.Size = New System.Drawing.Size(449, 20)
        ToolTipTitleItem1.Text = "From Address"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Enter the address to send the email from."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.txtFrom.SuperTip = SuperToolTip1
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
        Me.txtTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTo.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MailServiceBindingSource, "ToAddresss", True))
        Me.txtTo.Location = New System.Drawing.Point(98, 53)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Properties.NullValuePrompt = "enter To address here"
        Me.txtTo.Size = New System.Drawing.Size(449, 20)
        ToolTipTitleItem2.Text = "To Address"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Enter the address to send the email to." & vbCrLf & "To send to multiple address, separate each address with a semi colon ';'"
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.txtTo.SuperTip = SuperToolTip2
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
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.txtPickupLocation)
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
        Me.GroupControl1.Size = New System.Drawing.Size(556, 205)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Server Information"
        '
        'txtPickupLocation
        '
        Me.txtPickupLocation.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MailServiceBindingSource, "PickUpLocation", True))
        Me.txtPickupLocation.EditValue = "\\server\c$\Inetpub\mailroot\pickup"
        Me.txtPickupLocation.Enabled = False
        Me.txtPickupLocation.Location = New System.Drawing.Point(98, 178)
        Me.txtPickupLocation.Name = "txtPickupLocation"
        Me.txtPickupLocation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtPickupLocation.Properties.NullValuePrompt = "select a file to attach"
        Me.txtPickupLocation.Size = New System.Drawing.Size(443, 20)
        Me.txtPickupLocation.TabIndex = 8
        '
        'MailServiceBindingSource
        '
        Me.MailServiceBindingSource.DataSource = GetType(MailService)
        '
        'txtPortNumber
        '
        Me.txtPortNumber.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MailServiceBindingSource, "PortNumber", True))
        Me.txtPortNumber.EditValue = "25"
        Me.txtPortNumber.Location = New System.Drawing.Point(356, 24)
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
        ToolTipTitleItem3.Text = "Username"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Enter the mailbox username who is configured on the exchange server to send emails"
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.txtPortNumber.SuperTip = SuperToolTip3
        Me.txtPortNumber.TabIndex = 1
        Me.txtPortNumber.ToolTipTitle = "enter your outlook username or windows username"
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(326, 27)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(24, 13)
        Me.LabelControl13.TabIndex = 12
        Me.LabelControl13.Text = "Port:"
        '
        'chkUseNetworkCredential
        '
        Me.chkUseNetworkCredential.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MailServiceBindingSource, "UseNetworkCredential", True))
        Me.chkUseNetworkCredential.EditValue = True
        Me.chkUseNetworkCredential.Location = New System.Drawing.Point(100, 50)
        Me.chkUseNetworkCredential.Name = "chkUseNetworkCredential"
        Me.chkUseNetworkCredential.Properties.Caption = "Use network credential"
        Me.chkUseNetworkCredential.Size = New System.Drawing.Size(129, 18)
        ToolTipTitleItem4.Text = "User Network Credentials"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Check this box if you would like to configure mail to use the credential of the user logged in to send out email. If you wish to provide a different username and password, uncheck the box"
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.chkUseNetworkCredential.SuperTip = SuperToolTip4
        Me.chkUseNetworkCredential.TabIndex = 2
        '
        'chkSSL
        '
        Me.chkSSL.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MailServiceBindingSource, "SSLEnabled", True))
        Me.chkSSL.Location = New System.Drawing.Point(324, 154)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Properties.Caption = "SSL Enabled"
        Me.chkSSL.Size = New System.Drawing.Size(128, 18)
        Me.chkSSL.TabIndex = 7
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(7, 181)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(73, 13)
        Me.LabelControl12.TabIndex = 10
        Me.LabelControl12.Text = "Pickup Location"
        '
        'cboDelivery
        '
        Me.cboDelivery.DataBindings.Add(New System.Windows.Forms.Binding("SelectedIndex", Me.MailServiceBindingSource, "DeliveryMethod", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, "0"))
        Me.cboDelivery.EditValue = "Network"
        Me.cboDelivery.Location = New System.Drawing.Point(100, 152)
        Me.cboDelivery.Name = "cboDelivery"
        Me.cboDelivery.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDelivery.Properties.Items.AddRange(New Object() {"Network", "SpecifiedPickupDirectory"})
        Me.cboDelivery.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboDelivery.Size = New System.Drawing.Size(208, 20)
        Me.cboDelivery.TabIndex = 6
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(7, 155)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(82, 13)
        Me.LabelControl5.TabIndex = 8
        Me.LabelControl5.Text = "Delivery Method:"
        '
        'txtPassword
        '
        Me.txtPassword.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MailServiceBindingSource, "Password", True))
        Me.txtPassword.Enabled = False
        Me.txtPassword.Location = New System.Drawing.Point(100, 126)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(208, 20)
        Me.txtPassword.TabIndex = 5
        Me.txtPassword.ToolTipIconType = DevExpress.Utils.ToolTipIconType.None
        Me.txtPassword.ToolTipTitle = "enter you outlook password"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(7, 129)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl4.TabIndex = 6
        Me.LabelControl4.Text = "Password"
        '
        'txtUserName
        '
        Me.txtUserName.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MailServiceBindingSource, "UserName", True))
        Me.txtUserName.Enabled = False
        Me.txtUserName.Location = New System.Drawing.Point(100, 100)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(208, 20)
        ToolTipTitleItem5.Text = "Username"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Enter the mailbox username who is configured on the exchange server to send emails"
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.txtUserName.SuperTip = SuperToolTip5
        Me.txtUserName.TabIndex = 4
        Me.txtUserName.ToolTipTitle = "enter your outlook username or windows username"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(7, 103)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "Username:"
        '
        'txtExchange
        '
        Me.txtExchange.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MailServiceBindingSource, "ServerName", True))
        Me.txtExchange.Location = New System.Drawing.Point(100, 24)
        Me.txtExchange.Name = "txtExchange"
        Me.txtExchange.Properties.NullValuePrompt = "specify name of exchange server"
        Me.txtExchange.Size = New System.Drawing.Size(208, 20)
        ToolTipTitleItem6.Text = "Exchange Server Name"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Enter the name of your exchange server. This can be found using the Tools->Account Settings option within Outlook"
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem6)
        Me.txtExchange.SuperTip = SuperToolTip6
        Me.txtExchange.TabIndex = 0
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(7, 27)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(86, 13)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Exchange Server:"
        '
        'txtDomain
        '
        Me.txtDomain.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.MailServiceBindingSource, "DomainName", True))
        Me.txtDomain.Enabled = False
        Me.txtDomain.Location = New System.Drawing.Point(100, 74)
        Me.txtDomain.Name = "txtDomain"
        Me.txtDomain.Properties.NullValuePrompt = "enter domain name here"
        Me.txtDomain.Size = New System.Drawing.Size(208, 20)
        ToolTipTitleItem7.Text = "Domain Name"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Specify the domain name of the network. Some examples of domain names are company.example, office.example etc"
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem7)
        Me.txtDomain.SuperTip = SuperToolTip7
        Me.txtDomain.TabIndex = 3
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(7, 77)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(69, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Domain Name:"
        '
        'MailServerTestUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Name = "MailServerTestUserControl"
        Me.Size = New System.Drawing.Size(556, 450)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.txtAttachment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAttachment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMessage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.txtPickupLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MailServiceBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPortNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseNetworkCredential.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSSL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDelivery.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExchange.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDomain.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtAttachment As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents chkAttachment As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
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
    Friend WithEvents btnSend As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtPickupLocation As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents txtPortNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkUseNetworkCredential As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSSL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboDelivery As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtExchange As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDomain As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents MailServiceBindingSource As System.Windows.Forms.BindingSource
End Class
End Namespace
