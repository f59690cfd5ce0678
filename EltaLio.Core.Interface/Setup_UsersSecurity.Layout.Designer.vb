Partial Class Setup_UsersSecurity
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Setup_UsersSecurity))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbpStats = New System.Windows.Forms.TabPage
        Me.txtUserSecurity_FullName = New System.Windows.Forms.TextBox
        Me.txtUserSecurity_UserName = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdUserSecurity_SaveNewPassword = New System.Windows.Forms.Button
        Me.txtUserSecurity_ConfirmNewPassword = New System.Windows.Forms.TextBox
        Me.txtUserSecurity_NewPassword = New System.Windows.Forms.TextBox
        Me.txtUserSecurity_OldPassword = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.chkUserSecurity_ShowPreview = New System.Windows.Forms.CheckBox
        Me.chkUserSecurity_UseGridColors = New System.Windows.Forms.CheckBox
        Me.chkUserSecurity_PinMenu = New System.Windows.Forms.CheckBox
        Me.lblUserSecurity_TotalLogins = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblUserSecurity_LastLogOut = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblUserSecurity_LastLogIn = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblUserSecurity_UserId = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbpPriveleges = New System.Windows.Forms.TabPage
        Me.cmdSetSelectedDefaultRole = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.cbDefaultRoles = New System.Windows.Forms.ComboBox
        Me.tbUserSecurity_Priveleges = New System.Windows.Forms.TabControl
        Me.tbAdministration = New System.Windows.Forms.TabPage
        Me.lblPriveleges_Scheduling_Enabled = New System.Windows.Forms.Label
        Me.lblPriveleges_PurchaseOrders_Enabled = New System.Windows.Forms.Label
        Me.lblPriveleges_Invoices_Enabled = New System.Windows.Forms.Label
        Me.lblPriveleges_Security_Enabled = New System.Windows.Forms.Label
        Me.lblPriveleges_GLSetup_Enabled = New System.Windows.Forms.Label
        Me.lblPriveleges_Scheduling = New System.Windows.Forms.Label
        Me.lblPriveleges_PurchaseOrders = New System.Windows.Forms.Label
        Me.lblPriveleges_Invoices = New System.Windows.Forms.Label
        Me.lblPriveleges_Security = New System.Windows.Forms.Label
        Me.lblPriveleges_GLSetup = New System.Windows.Forms.Label
        Me.lblPriveleges_ProductionReports_Enabled = New System.Windows.Forms.Label
        Me.lblPriveleges_FinancialReports_Enabled = New System.Windows.Forms.Label
        Me.lblPriveleges_ImportExport_Enabled = New System.Windows.Forms.Label
        Me.lblPriveleges_CompanySetup_Enabled = New System.Windows.Forms.Label
        Me.lblPriveleges_Administrator_Enabled = New System.Windows.Forms.Label
        Me.lblPriveleges_ProductionReports = New System.Windows.Forms.Label
        Me.lblPriveleges_FinancialReports = New System.Windows.Forms.Label
        Me.lblPriveleges_ImportExport = New System.Windows.Forms.Label
        Me.lblPriveleges_CompanySetup = New System.Windows.Forms.Label
        Me.lblPriveleges_Administrator = New System.Windows.Forms.Label
        Me.tbReports_Settings = New System.Windows.Forms.TabPage
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblPriveleges_Management_Delete = New System.Windows.Forms.Label
        Me.lblPriveleges_Management_Modify = New System.Windows.Forms.Label
        Me.lblPriveleges_Management_Print = New System.Windows.Forms.Label
        Me.lblPriveleges_Management_View = New System.Windows.Forms.Label
        Me.lblPriveleges_Costing_Delete = New System.Windows.Forms.Label
        Me.lblPriveleges_Costing_Modify = New System.Windows.Forms.Label
        Me.lblPriveleges_Costing_Print = New System.Windows.Forms.Label
        Me.lblPriveleges_Costing_View = New System.Windows.Forms.Label
        Me.lblPriveleges_CompletedWork_Delete = New System.Windows.Forms.Label
        Me.lblPriveleges_CompletedWork_Modify = New System.Windows.Forms.Label
        Me.lblPriveleges_CompletedWork_Print = New System.Windows.Forms.Label
        Me.lblPriveleges_CompletedWork_View = New System.Windows.Forms.Label
        Me.lblPriveleges_WIP_Delete = New System.Windows.Forms.Label
        Me.lblPriveleges_WIP_Modify = New System.Windows.Forms.Label
        Me.lblPriveleges_WIP_Print = New System.Windows.Forms.Label
        Me.lblPriveleges_WIP_View = New System.Windows.Forms.Label
        Me.lblPriveleges_PendingWork_Delete = New System.Windows.Forms.Label
        Me.lblPriveleges_PendingWork_Modify = New System.Windows.Forms.Label
        Me.lblPriveleges_PendingWork_Print = New System.Windows.Forms.Label
        Me.lblPriveleges_PendingWork_View = New System.Windows.Forms.Label
        Me.lblPriveleges_Contacts_Delete = New System.Windows.Forms.Label
        Me.lblPriveleges_Contacts_Modify = New System.Windows.Forms.Label
        Me.lblPriveleges_Contacts_Print = New System.Windows.Forms.Label
        Me.lblPriveleges_Contacts_View = New System.Windows.Forms.Label
        Me.lblPriveleges_Payments_Delete = New System.Windows.Forms.Label
        Me.lblPriveleges_Payments_Modify = New System.Windows.Forms.Label
        Me.lblPriveleges_Payments_Print = New System.Windows.Forms.Label
        Me.lblPriveleges_Payments_View = New System.Windows.Forms.Label
        Me.lblPriveleges_Management = New System.Windows.Forms.Label
        Me.mnuPriveleges = New System.Windows.Forms.ContextMenu
        Me.mnuPriveleges_SelectAll = New System.Windows.Forms.MenuItem
        Me.mnuPriveleges_View = New System.Windows.Forms.MenuItem
        Me.mnuPriveleges_Print = New System.Windows.Forms.MenuItem
        Me.mnuPriveleges_Modify = New System.Windows.Forms.MenuItem
        Me.mnuPriveleges_Delete = New System.Windows.Forms.MenuItem
        Me.lblPriveleges_Costing = New System.Windows.Forms.Label
        Me.lblPriveleges_CompletedWork = New System.Windows.Forms.Label
        Me.lblPriveleges_WIP = New System.Windows.Forms.Label
        Me.lblPriveleges_PendingWork = New System.Windows.Forms.Label
        Me.lblPriveleges_Contacts = New System.Windows.Forms.Label
        Me.lblPriveleges_Payments = New System.Windows.Forms.Label
        Me.cmdUserSecurity_UserPriveleges_Clear = New System.Windows.Forms.Button
        Me.imgUserSecurity = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdUserSecurity_Save = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.tbpStats.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tbpPriveleges.SuspendLayout()
        Me.tbUserSecurity_Priveleges.SuspendLayout()
        Me.tbAdministration.SuspendLayout()
        Me.tbReports_Settings.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbpStats)
        Me.TabControl1.Controls.Add(Me.tbpPriveleges)
        Me.TabControl1.ImageList = Me.imgUserSecurity
        Me.TabControl1.Location = New System.Drawing.Point(14, 16)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(478, 279)
        Me.TabControl1.TabIndex = 0
        '
        'tbpStats
        '
        Me.tbpStats.Controls.Add(Me.txtUserSecurity_FullName)
        Me.tbpStats.Controls.Add(Me.txtUserSecurity_UserName)
        Me.tbpStats.Controls.Add(Me.Label9)
        Me.tbpStats.Controls.Add(Me.GroupBox1)
        Me.tbpStats.Controls.Add(Me.chkUserSecurity_ShowPreview)
        Me.tbpStats.Controls.Add(Me.chkUserSecurity_UseGridColors)
        Me.tbpStats.Controls.Add(Me.chkUserSecurity_PinMenu)
        Me.tbpStats.Controls.Add(Me.lblUserSecurity_TotalLogins)
        Me.tbpStats.Controls.Add(Me.Label4)
        Me.tbpStats.Controls.Add(Me.lblUserSecurity_LastLogOut)
        Me.tbpStats.Controls.Add(Me.Label5)
        Me.tbpStats.Controls.Add(Me.lblUserSecurity_LastLogIn)
        Me.tbpStats.Controls.Add(Me.Label3)
        Me.tbpStats.Controls.Add(Me.lblUserSecurity_UserId)
        Me.tbpStats.Controls.Add(Me.Label2)
        Me.tbpStats.Controls.Add(Me.Label1)
        Me.tbpStats.ImageIndex = 3
        Me.tbpStats.Location = New System.Drawing.Point(4, 23)
        Me.tbpStats.Name = "tbpStats"
        Me.tbpStats.Size = New System.Drawing.Size(470, 252)
        Me.tbpStats.TabIndex = 0
        Me.tbpStats.Text = "Statistics && Password"
        Me.tbpStats.ToolTipText = "User login statistics and password"
        '
        'txtUserSecurity_FullName
        '
        Me.txtUserSecurity_FullName.Enabled = False
        Me.txtUserSecurity_FullName.Location = New System.Drawing.Point(60, 43)
        Me.txtUserSecurity_FullName.Name = "txtUserSecurity_FullName"
        Me.txtUserSecurity_FullName.Size = New System.Drawing.Size(265, 20)
        Me.txtUserSecurity_FullName.TabIndex = 2
        Me.txtUserSecurity_FullName.Text = ""
        '
        'txtUserSecurity_UserName
        '
        Me.txtUserSecurity_UserName.Enabled = False
        Me.txtUserSecurity_UserName.Location = New System.Drawing.Point(259, 13)
        Me.txtUserSecurity_UserName.Name = "txtUserSecurity_UserName"
        Me.txtUserSecurity_UserName.Size = New System.Drawing.Size(157, 20)
        Me.txtUserSecurity_UserName.TabIndex = 1
        Me.txtUserSecurity_UserName.Text = ""
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(194, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 16)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "User Name"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdUserSecurity_SaveNewPassword)
        Me.GroupBox1.Controls.Add(Me.txtUserSecurity_ConfirmNewPassword)
        Me.GroupBox1.Controls.Add(Me.txtUserSecurity_NewPassword)
        Me.GroupBox1.Controls.Add(Me.txtUserSecurity_OldPassword)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Location = New System.Drawing.Point(201, 83)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(258, 156)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Password Update "
        '
        'cmdUserSecurity_SaveNewPassword
        '
        Me.cmdUserSecurity_SaveNewPassword.Enabled = False
        Me.cmdUserSecurity_SaveNewPassword.Location = New System.Drawing.Point(135, 125)
        Me.cmdUserSecurity_SaveNewPassword.Name = "cmdUserSecurity_SaveNewPassword"
        Me.cmdUserSecurity_SaveNewPassword.Size = New System.Drawing.Size(102, 22)
        Me.cmdUserSecurity_SaveNewPassword.TabIndex = 3
        Me.cmdUserSecurity_SaveNewPassword.Text = "Save Password"
        '
        'txtUserSecurity_ConfirmNewPassword
        '
        Me.txtUserSecurity_ConfirmNewPassword.Location = New System.Drawing.Point(110, 94)
        Me.txtUserSecurity_ConfirmNewPassword.Name = "txtUserSecurity_ConfirmNewPassword"
        Me.txtUserSecurity_ConfirmNewPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserSecurity_ConfirmNewPassword.Size = New System.Drawing.Size(127, 20)
        Me.txtUserSecurity_ConfirmNewPassword.TabIndex = 2
        Me.txtUserSecurity_ConfirmNewPassword.Text = ""
        '
        'txtUserSecurity_NewPassword
        '
        Me.txtUserSecurity_NewPassword.Location = New System.Drawing.Point(110, 62)
        Me.txtUserSecurity_NewPassword.Name = "txtUserSecurity_NewPassword"
        Me.txtUserSecurity_NewPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserSecurity_NewPassword.Size = New System.Drawing.Size(127, 20)
        Me.txtUserSecurity_NewPassword.TabIndex = 1
        Me.txtUserSecurity_NewPassword.Text = ""
        '
        'txtUserSecurity_OldPassword
        '
        Me.txtUserSecurity_OldPassword.Location = New System.Drawing.Point(110, 30)
        Me.txtUserSecurity_OldPassword.Name = "txtUserSecurity_OldPassword"
        Me.txtUserSecurity_OldPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserSecurity_OldPassword.Size = New System.Drawing.Size(127, 20)
        Me.txtUserSecurity_OldPassword.TabIndex = 0
        Me.txtUserSecurity_OldPassword.Text = ""
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(2, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 16)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Confirm Password"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "New Password"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 16)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Old Password"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkUserSecurity_ShowPreview
        '
        Me.chkUserSecurity_ShowPreview.Location = New System.Drawing.Point(16, 218)
        Me.chkUserSecurity_ShowPreview.Name = "chkUserSecurity_ShowPreview"
        Me.chkUserSecurity_ShowPreview.Size = New System.Drawing.Size(110, 24)
        Me.chkUserSecurity_ShowPreview.TabIndex = 5
        Me.chkUserSecurity_ShowPreview.Text = "Show Grid Notes"
        '
        'chkUserSecurity_UseGridColors
        '
        Me.chkUserSecurity_UseGridColors.Location = New System.Drawing.Point(16, 192)
        Me.chkUserSecurity_UseGridColors.Name = "chkUserSecurity_UseGridColors"
        Me.chkUserSecurity_UseGridColors.Size = New System.Drawing.Size(108, 24)
        Me.chkUserSecurity_UseGridColors.TabIndex = 4
        Me.chkUserSecurity_UseGridColors.Text = "Use Grid Colors"
        '
        'chkUserSecurity_PinMenu
        '
        Me.chkUserSecurity_PinMenu.Location = New System.Drawing.Point(16, 166)
        Me.chkUserSecurity_PinMenu.Name = "chkUserSecurity_PinMenu"
        Me.chkUserSecurity_PinMenu.Size = New System.Drawing.Size(130, 24)
        Me.chkUserSecurity_PinMenu.TabIndex = 3
        Me.chkUserSecurity_PinMenu.Text = "Pin Navigation Menu"
        '
        'lblUserSecurity_TotalLogins
        '
        Me.lblUserSecurity_TotalLogins.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserSecurity_TotalLogins.Location = New System.Drawing.Point(110, 137)
        Me.lblUserSecurity_TotalLogins.Name = "lblUserSecurity_TotalLogins"
        Me.lblUserSecurity_TotalLogins.Size = New System.Drawing.Size(57, 19)
        Me.lblUserSecurity_TotalLogins.TabIndex = 9
        Me.lblUserSecurity_TotalLogins.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(38, 138)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Total Logins"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserSecurity_LastLogOut
        '
        Me.lblUserSecurity_LastLogOut.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserSecurity_LastLogOut.Location = New System.Drawing.Point(110, 106)
        Me.lblUserSecurity_LastLogOut.Name = "lblUserSecurity_LastLogOut"
        Me.lblUserSecurity_LastLogOut.Size = New System.Drawing.Size(72, 19)
        Me.lblUserSecurity_LastLogOut.TabIndex = 7
        Me.lblUserSecurity_LastLogOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 107)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Last Logged Out"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserSecurity_LastLogIn
        '
        Me.lblUserSecurity_LastLogIn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserSecurity_LastLogIn.Location = New System.Drawing.Point(110, 75)
        Me.lblUserSecurity_LastLogIn.Name = "lblUserSecurity_LastLogIn"
        Me.lblUserSecurity_LastLogIn.Size = New System.Drawing.Size(72, 19)
        Me.lblUserSecurity_LastLogIn.TabIndex = 5
        Me.lblUserSecurity_LastLogIn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Last Logged In"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserSecurity_UserId
        '
        Me.lblUserSecurity_UserId.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserSecurity_UserId.Location = New System.Drawing.Point(60, 15)
        Me.lblUserSecurity_UserId.Name = "lblUserSecurity_UserId"
        Me.lblUserSecurity_UserId.Size = New System.Drawing.Size(121, 17)
        Me.lblUserSecurity_UserId.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(35, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "ID"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbpPriveleges
        '
        Me.tbpPriveleges.Controls.Add(Me.cmdSetSelectedDefaultRole)
        Me.tbpPriveleges.Controls.Add(Me.Label14)
        Me.tbpPriveleges.Controls.Add(Me.cbDefaultRoles)
        Me.tbpPriveleges.Controls.Add(Me.tbUserSecurity_Priveleges)
        Me.tbpPriveleges.Controls.Add(Me.cmdUserSecurity_UserPriveleges_Clear)
        Me.tbpPriveleges.ImageIndex = 2
        Me.tbpPriveleges.Location = New System.Drawing.Point(4, 23)
        Me.tbpPriveleges.Name = "tbpPriveleges"
        Me.tbpPriveleges.Size = New System.Drawing.Size(470, 252)
        Me.tbpPriveleges.TabIndex = 1
        Me.tbpPriveleges.Text = "Priveleges"
        Me.tbpPriveleges.ToolTipText = "User access priveleges"
        '
        'cmdSetSelectedDefaultRole
        '
        Me.cmdSetSelectedDefaultRole.Location = New System.Drawing.Point(368, 228)
        Me.cmdSetSelectedDefaultRole.Name = "cmdSetSelectedDefaultRole"
        Me.cmdSetSelectedDefaultRole.Size = New System.Drawing.Size(91, 19)
        Me.cmdSetSelectedDefaultRole.TabIndex = 9
        Me.cmdSetSelectedDefaultRole.Text = "Set Role"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(176, 232)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(33, 16)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Roles"
        '
        'cbDefaultRoles
        '
        Me.cbDefaultRoles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDefaultRoles.Items.AddRange(New Object() {"User", "Estimator", "Accounting", "Manager", "Administrator (Full Access)"})
        Me.cbDefaultRoles.Location = New System.Drawing.Point(216, 227)
        Me.cbDefaultRoles.Name = "cbDefaultRoles"
        Me.cbDefaultRoles.Size = New System.Drawing.Size(145, 21)
        Me.cbDefaultRoles.TabIndex = 7
        '
        'tbUserSecurity_Priveleges
        '
        Me.tbUserSecurity_Priveleges.Controls.Add(Me.tbAdministration)
        Me.tbUserSecurity_Priveleges.Controls.Add(Me.tbReports_Settings)
        Me.tbUserSecurity_Priveleges.Location = New System.Drawing.Point(12, 10)
        Me.tbUserSecurity_Priveleges.Name = "tbUserSecurity_Priveleges"
        Me.tbUserSecurity_Priveleges.SelectedIndex = 0
        Me.tbUserSecurity_Priveleges.Size = New System.Drawing.Size(447, 211)
        Me.tbUserSecurity_Priveleges.TabIndex = 6
        '
        'tbAdministration
        '
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_Scheduling_Enabled)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_PurchaseOrders_Enabled)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_Invoices_Enabled)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_Security_Enabled)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_GLSetup_Enabled)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_Scheduling)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_PurchaseOrders)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_Invoices)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_Security)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_GLSetup)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_ProductionReports_Enabled)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_FinancialReports_Enabled)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_ImportExport_Enabled)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_CompanySetup_Enabled)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_Administrator_Enabled)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_ProductionReports)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_FinancialReports)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_ImportExport)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_CompanySetup)
        Me.tbAdministration.Controls.Add(Me.lblPriveleges_Administrator)
        Me.tbAdministration.Location = New System.Drawing.Point(4, 22)
        Me.tbAdministration.Name = "tbAdministration"
        Me.tbAdministration.Size = New System.Drawing.Size(439, 185)
        Me.tbAdministration.TabIndex = 0
        Me.tbAdministration.Text = "Administration"
        '
        'lblPriveleges_Scheduling_Enabled
        '
        Me.lblPriveleges_Scheduling_Enabled.Image = CType(resources.GetObject("lblPriveleges_Scheduling_Enabled.Image"), System.Drawing.Image)
        Me.lblPriveleges_Scheduling_Enabled.Location = New System.Drawing.Point(344, 142)
        Me.lblPriveleges_Scheduling_Enabled.Name = "lblPriveleges_Scheduling_Enabled"
        Me.lblPriveleges_Scheduling_Enabled.Size = New System.Drawing.Size(25, 20)
        Me.lblPriveleges_Scheduling_Enabled.TabIndex = 19
        Me.lblPriveleges_Scheduling_Enabled.Visible = False
        '
        'lblPriveleges_PurchaseOrders_Enabled
        '
        Me.lblPriveleges_PurchaseOrders_Enabled.Image = CType(resources.GetObject("lblPriveleges_PurchaseOrders_Enabled.Image"), System.Drawing.Image)
        Me.lblPriveleges_PurchaseOrders_Enabled.Location = New System.Drawing.Point(344, 108)
        Me.lblPriveleges_PurchaseOrders_Enabled.Name = "lblPriveleges_PurchaseOrders_Enabled"
        Me.lblPriveleges_PurchaseOrders_Enabled.Size = New System.Drawing.Size(25, 20)
        Me.lblPriveleges_PurchaseOrders_Enabled.TabIndex = 18
        Me.lblPriveleges_PurchaseOrders_Enabled.Visible = False
        '
        'lblPriveleges_Invoices_Enabled
        '
        Me.lblPriveleges_Invoices_Enabled.Image = CType(resources.GetObject("lblPriveleges_Invoices_Enabled.Image"), System.Drawing.Image)
        Me.lblPriveleges_Invoices_Enabled.Location = New System.Drawing.Point(344, 74)
        Me.lblPriveleges_Invoices_Enabled.Name = "lblPriveleges_Invoices_Enabled"
        Me.lblPriveleges_Invoices_Enabled.Size = New System.Drawing.Size(25, 20)
        Me.lblPriveleges_Invoices_Enabled.TabIndex = 17
        Me.lblPriveleges_Invoices_Enabled.Visible = False
        '
        'lblPriveleges_Security_Enabled
        '
        Me.lblPriveleges_Security_Enabled.Image = CType(resources.GetObject("lblPriveleges_Security_Enabled.Image"), System.Drawing.Image)
        Me.lblPriveleges_Security_Enabled.Location = New System.Drawing.Point(344, 40)
        Me.lblPriveleges_Security_Enabled.Name = "lblPriveleges_Security_Enabled"
        Me.lblPriveleges_Security_Enabled.Size = New System.Drawing.Size(25, 20)
        Me.lblPriveleges_Security_Enabled.TabIndex = 16
        Me.lblPriveleges_Security_Enabled.Visible = False
        '
        'lblPriveleges_GLSetup_Enabled
        '
        Me.lblPriveleges_GLSetup_Enabled.Image = CType(resources.GetObject("lblPriveleges_GLSetup_Enabled.Image"), System.Drawing.Image)
        Me.lblPriveleges_GLSetup_Enabled.Location = New System.Drawing.Point(344, 5)
        Me.lblPriveleges_GLSetup_Enabled.Name = "lblPriveleges_GLSetup_Enabled"
        Me.lblPriveleges_GLSetup_Enabled.Size = New System.Drawing.Size(25, 20)
        Me.lblPriveleges_GLSetup_Enabled.TabIndex = 15
        Me.lblPriveleges_GLSetup_Enabled.Visible = False
        '
        'lblPriveleges_Scheduling
        '
        Me.lblPriveleges_Scheduling.AutoSize = True
        Me.lblPriveleges_Scheduling.Location = New System.Drawing.Point(248, 149)
        Me.lblPriveleges_Scheduling.Name = "lblPriveleges_Scheduling"
        Me.lblPriveleges_Scheduling.Size = New System.Drawing.Size(60, 16)
        Me.lblPriveleges_Scheduling.TabIndex = 14
        Me.lblPriveleges_Scheduling.Text = "Scheduling"
        '
        'lblPriveleges_PurchaseOrders
        '
        Me.lblPriveleges_PurchaseOrders.AutoSize = True
        Me.lblPriveleges_PurchaseOrders.Location = New System.Drawing.Point(248, 115)
        Me.lblPriveleges_PurchaseOrders.Name = "lblPriveleges_PurchaseOrders"
        Me.lblPriveleges_PurchaseOrders.Size = New System.Drawing.Size(90, 16)
        Me.lblPriveleges_PurchaseOrders.TabIndex = 13
        Me.lblPriveleges_PurchaseOrders.Text = "Purchase Orders"
        '
        'lblPriveleges_Invoices
        '
        Me.lblPriveleges_Invoices.AutoSize = True
        Me.lblPriveleges_Invoices.Location = New System.Drawing.Point(248, 81)
        Me.lblPriveleges_Invoices.Name = "lblPriveleges_Invoices"
        Me.lblPriveleges_Invoices.Size = New System.Drawing.Size(46, 16)
        Me.lblPriveleges_Invoices.TabIndex = 12
        Me.lblPriveleges_Invoices.Text = "Invoices"
        '
        'lblPriveleges_Security
        '
        Me.lblPriveleges_Security.AutoSize = True
        Me.lblPriveleges_Security.Location = New System.Drawing.Point(248, 47)
        Me.lblPriveleges_Security.Name = "lblPriveleges_Security"
        Me.lblPriveleges_Security.Size = New System.Drawing.Size(45, 16)
        Me.lblPriveleges_Security.TabIndex = 11
        Me.lblPriveleges_Security.Text = "Security"
        '
        'lblPriveleges_GLSetup
        '
        Me.lblPriveleges_GLSetup.AutoSize = True
        Me.lblPriveleges_GLSetup.Location = New System.Drawing.Point(248, 13)
        Me.lblPriveleges_GLSetup.Name = "lblPriveleges_GLSetup"
        Me.lblPriveleges_GLSetup.Size = New System.Drawing.Size(52, 16)
        Me.lblPriveleges_GLSetup.TabIndex = 10
        Me.lblPriveleges_GLSetup.Text = "GL Setup"
        '
        'lblPriveleges_ProductionReports_Enabled
        '
        Me.lblPriveleges_ProductionReports_Enabled.Image = CType(resources.GetObject("lblPriveleges_ProductionReports_Enabled.Image"), System.Drawing.Image)
        Me.lblPriveleges_ProductionReports_Enabled.Location = New System.Drawing.Point(152, 142)
        Me.lblPriveleges_ProductionReports_Enabled.Name = "lblPriveleges_ProductionReports_Enabled"
        Me.lblPriveleges_ProductionReports_Enabled.Size = New System.Drawing.Size(25, 20)
        Me.lblPriveleges_ProductionReports_Enabled.TabIndex = 9
        Me.lblPriveleges_ProductionReports_Enabled.Visible = False
        '
        'lblPriveleges_FinancialReports_Enabled
        '
        Me.lblPriveleges_FinancialReports_Enabled.Image = CType(resources.GetObject("lblPriveleges_FinancialReports_Enabled.Image"), System.Drawing.Image)
        Me.lblPriveleges_FinancialReports_Enabled.Location = New System.Drawing.Point(152, 108)
        Me.lblPriveleges_FinancialReports_Enabled.Name = "lblPriveleges_FinancialReports_Enabled"
        Me.lblPriveleges_FinancialReports_Enabled.Size = New System.Drawing.Size(25, 20)
        Me.lblPriveleges_FinancialReports_Enabled.TabIndex = 8
        Me.lblPriveleges_FinancialReports_Enabled.Visible = False
        '
        'lblPriveleges_ImportExport_Enabled
        '
        Me.lblPriveleges_ImportExport_Enabled.Image = CType(resources.GetObject("lblPriveleges_ImportExport_Enabled.Image"), System.Drawing.Image)
        Me.lblPriveleges_ImportExport_Enabled.Location = New System.Drawing.Point(152, 74)
        Me.lblPriveleges_ImportExport_Enabled.Name = "lblPriveleges_ImportExport_Enabled"
        Me.lblPriveleges_ImportExport_Enabled.Size = New System.Drawing.Size(25, 20)
        Me.lblPriveleges_ImportExport_Enabled.TabIndex = 7
        Me.lblPriveleges_ImportExport_Enabled.Visible = False
        '
        'lblPriveleges_CompanySetup_Enabled
        '
        Me.lblPriveleges_CompanySetup_Enabled.Image = CType(resources.GetObject("lblPriveleges_CompanySetup_Enabled.Image"), System.Drawing.Image)
        Me.lblPriveleges_CompanySetup_Enabled.Location = New System.Drawing.Point(152, 40)
        Me.lblPriveleges_CompanySetup_Enabled.Name = "lblPriveleges_CompanySetup_Enabled"
        Me.lblPriveleges_CompanySetup_Enabled.Size = New System.Drawing.Size(25, 20)
        Me.lblPriveleges_CompanySetup_Enabled.TabIndex = 6
        Me.lblPriveleges_CompanySetup_Enabled.Visible = False
        '
        'lblPriveleges_Administrator_Enabled
        '
        Me.lblPriveleges_Administrator_Enabled.Image = CType(resources.GetObject("lblPriveleges_Administrator_Enabled.Image"), System.Drawing.Image)
        Me.lblPriveleges_Administrator_Enabled.Location = New System.Drawing.Point(154, 5)
        Me.lblPriveleges_Administrator_Enabled.Name = "lblPriveleges_Administrator_Enabled"
        Me.lblPriveleges_Administrator_Enabled.Size = New System.Drawing.Size(25, 20)
        Me.lblPriveleges_Administrator_Enabled.TabIndex = 5
        Me.lblPriveleges_Administrator_Enabled.Visible = False
        '
        'lblPriveleges_ProductionReports
        '
        Me.lblPriveleges_ProductionReports.AutoSize = True
        Me.lblPriveleges_ProductionReports.Location = New System.Drawing.Point(13, 149)
        Me.lblPriveleges_ProductionReports.Name = "lblPriveleges_ProductionReports"
        Me.lblPriveleges_ProductionReports.Size = New System.Drawing.Size(101, 16)
        Me.lblPriveleges_ProductionReports.TabIndex = 4
        Me.lblPriveleges_ProductionReports.Text = "Production Reports"
        '
        'lblPriveleges_FinancialReports
        '
        Me.lblPriveleges_FinancialReports.AutoSize = True
        Me.lblPriveleges_FinancialReports.Location = New System.Drawing.Point(13, 115)
        Me.lblPriveleges_FinancialReports.Name = "lblPriveleges_FinancialReports"
        Me.lblPriveleges_FinancialReports.Size = New System.Drawing.Size(92, 16)
        Me.lblPriveleges_FinancialReports.TabIndex = 3
        Me.lblPriveleges_FinancialReports.Text = "Financial Reports"
        '
        'lblPriveleges_ImportExport
        '
        Me.lblPriveleges_ImportExport.AutoSize = True
        Me.lblPriveleges_ImportExport.Location = New System.Drawing.Point(10, 81)
        Me.lblPriveleges_ImportExport.Name = "lblPriveleges_ImportExport"
        Me.lblPriveleges_ImportExport.Size = New System.Drawing.Size(72, 16)
        Me.lblPriveleges_ImportExport.TabIndex = 2
        Me.lblPriveleges_ImportExport.Text = "Import/Export"
        '
        'lblPriveleges_CompanySetup
        '
        Me.lblPriveleges_CompanySetup.AutoSize = True
        Me.lblPriveleges_CompanySetup.Location = New System.Drawing.Point(10, 47)
        Me.lblPriveleges_CompanySetup.Name = "lblPriveleges_CompanySetup"
        Me.lblPriveleges_CompanySetup.Size = New System.Drawing.Size(85, 16)
        Me.lblPriveleges_CompanySetup.TabIndex = 1
        Me.lblPriveleges_CompanySetup.Text = "Company Setup"
        '
        'lblPriveleges_Administrator
        '
        Me.lblPriveleges_Administrator.AutoSize = True
        Me.lblPriveleges_Administrator.Location = New System.Drawing.Point(13, 13)
        Me.lblPriveleges_Administrator.Name = "lblPriveleges_Administrator"
        Me.lblPriveleges_Administrator.Size = New System.Drawing.Size(140, 16)
        Me.lblPriveleges_Administrator.TabIndex = 0
        Me.lblPriveleges_Administrator.Text = "Administrator (Full Access)"
        '
        'tbReports_Settings
        '
        Me.tbReports_Settings.Controls.Add(Me.Label13)
        Me.tbReports_Settings.Controls.Add(Me.Label12)
        Me.tbReports_Settings.Controls.Add(Me.Label11)
        Me.tbReports_Settings.Controls.Add(Me.Label10)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Management_Delete)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Management_Modify)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Management_Print)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Management_View)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Costing_Delete)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Costing_Modify)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Costing_Print)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Costing_View)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_CompletedWork_Delete)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_CompletedWork_Modify)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_CompletedWork_Print)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_CompletedWork_View)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_WIP_Delete)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_WIP_Modify)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_WIP_Print)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_WIP_View)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_PendingWork_Delete)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_PendingWork_Modify)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_PendingWork_Print)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_PendingWork_View)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Contacts_Delete)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Contacts_Modify)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Contacts_Print)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Contacts_View)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Payments_Delete)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Payments_Modify)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Payments_Print)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Payments_View)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Management)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Costing)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_CompletedWork)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_WIP)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_PendingWork)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Contacts)
        Me.tbReports_Settings.Controls.Add(Me.lblPriveleges_Payments)
        Me.tbReports_Settings.Location = New System.Drawing.Point(4, 22)
        Me.tbReports_Settings.Name = "tbReports_Settings"
        Me.tbReports_Settings.Size = New System.Drawing.Size(439, 185)
        Me.tbReports_Settings.TabIndex = 1
        Me.tbReports_Settings.Text = "Production"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(371, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 16)
        Me.Label13.TabIndex = 38
        Me.Label13.Text = "Delete"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(297, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 16)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "Modify"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(229, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(28, 16)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Print"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(156, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 16)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "View"
        '
        'lblPriveleges_Management_Delete
        '
        Me.lblPriveleges_Management_Delete.Image = CType(resources.GetObject("lblPriveleges_Management_Delete.Image"), System.Drawing.Image)
        Me.lblPriveleges_Management_Delete.Location = New System.Drawing.Point(370, 154)
        Me.lblPriveleges_Management_Delete.Name = "lblPriveleges_Management_Delete"
        Me.lblPriveleges_Management_Delete.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Management_Delete.TabIndex = 34
        '
        'lblPriveleges_Management_Modify
        '
        Me.lblPriveleges_Management_Modify.Image = CType(resources.GetObject("lblPriveleges_Management_Modify.Image"), System.Drawing.Image)
        Me.lblPriveleges_Management_Modify.Location = New System.Drawing.Point(297, 154)
        Me.lblPriveleges_Management_Modify.Name = "lblPriveleges_Management_Modify"
        Me.lblPriveleges_Management_Modify.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Management_Modify.TabIndex = 33
        '
        'lblPriveleges_Management_Print
        '
        Me.lblPriveleges_Management_Print.Image = CType(resources.GetObject("lblPriveleges_Management_Print.Image"), System.Drawing.Image)
        Me.lblPriveleges_Management_Print.Location = New System.Drawing.Point(224, 154)
        Me.lblPriveleges_Management_Print.Name = "lblPriveleges_Management_Print"
        Me.lblPriveleges_Management_Print.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Management_Print.TabIndex = 32
        '
        'lblPriveleges_Management_View
        '
        Me.lblPriveleges_Management_View.Image = CType(resources.GetObject("lblPriveleges_Management_View.Image"), System.Drawing.Image)
        Me.lblPriveleges_Management_View.Location = New System.Drawing.Point(151, 154)
        Me.lblPriveleges_Management_View.Name = "lblPriveleges_Management_View"
        Me.lblPriveleges_Management_View.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Management_View.TabIndex = 31
        '
        'lblPriveleges_Costing_Delete
        '
        Me.lblPriveleges_Costing_Delete.Image = CType(resources.GetObject("lblPriveleges_Costing_Delete.Image"), System.Drawing.Image)
        Me.lblPriveleges_Costing_Delete.Location = New System.Drawing.Point(370, 132)
        Me.lblPriveleges_Costing_Delete.Name = "lblPriveleges_Costing_Delete"
        Me.lblPriveleges_Costing_Delete.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Costing_Delete.TabIndex = 30
        '
        'lblPriveleges_Costing_Modify
        '
        Me.lblPriveleges_Costing_Modify.Image = CType(resources.GetObject("lblPriveleges_Costing_Modify.Image"), System.Drawing.Image)
        Me.lblPriveleges_Costing_Modify.Location = New System.Drawing.Point(297, 132)
        Me.lblPriveleges_Costing_Modify.Name = "lblPriveleges_Costing_Modify"
        Me.lblPriveleges_Costing_Modify.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Costing_Modify.TabIndex = 29
        '
        'lblPriveleges_Costing_Print
        '
        Me.lblPriveleges_Costing_Print.Image = CType(resources.GetObject("lblPriveleges_Costing_Print.Image"), System.Drawing.Image)
        Me.lblPriveleges_Costing_Print.Location = New System.Drawing.Point(224, 132)
        Me.lblPriveleges_Costing_Print.Name = "lblPriveleges_Costing_Print"
        Me.lblPriveleges_Costing_Print.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Costing_Print.TabIndex = 28
        '
        'lblPriveleges_Costing_View
        '
        Me.lblPriveleges_Costing_View.Image = CType(resources.GetObject("lblPriveleges_Costing_View.Image"), System.Drawing.Image)
        Me.lblPriveleges_Costing_View.Location = New System.Drawing.Point(151, 132)
        Me.lblPriveleges_Costing_View.Name = "lblPriveleges_Costing_View"
        Me.lblPriveleges_Costing_View.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Costing_View.TabIndex = 27
        '
        'lblPriveleges_CompletedWork_Delete
        '
        Me.lblPriveleges_CompletedWork_Delete.Image = CType(resources.GetObject("lblPriveleges_CompletedWork_Delete.Image"), System.Drawing.Image)
        Me.lblPriveleges_CompletedWork_Delete.Location = New System.Drawing.Point(370, 110)
        Me.lblPriveleges_CompletedWork_Delete.Name = "lblPriveleges_CompletedWork_Delete"
        Me.lblPriveleges_CompletedWork_Delete.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_CompletedWork_Delete.TabIndex = 26
        '
        'lblPriveleges_CompletedWork_Modify
        '
        Me.lblPriveleges_CompletedWork_Modify.Image = CType(resources.GetObject("lblPriveleges_CompletedWork_Modify.Image"), System.Drawing.Image)
        Me.lblPriveleges_CompletedWork_Modify.Location = New System.Drawing.Point(297, 110)
        Me.lblPriveleges_CompletedWork_Modify.Name = "lblPriveleges_CompletedWork_Modify"
        Me.lblPriveleges_CompletedWork_Modify.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_CompletedWork_Modify.TabIndex = 25
        '
        'lblPriveleges_CompletedWork_Print
        '
        Me.lblPriveleges_CompletedWork_Print.Image = CType(resources.GetObject("lblPriveleges_CompletedWork_Print.Image"), System.Drawing.Image)
        Me.lblPriveleges_CompletedWork_Print.Location = New System.Drawing.Point(224, 110)
        Me.lblPriveleges_CompletedWork_Print.Name = "lblPriveleges_CompletedWork_Print"
        Me.lblPriveleges_CompletedWork_Print.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_CompletedWork_Print.TabIndex = 24
        '
        'lblPriveleges_CompletedWork_View
        '
        Me.lblPriveleges_CompletedWork_View.Image = CType(resources.GetObject("lblPriveleges_CompletedWork_View.Image"), System.Drawing.Image)
        Me.lblPriveleges_CompletedWork_View.Location = New System.Drawing.Point(151, 110)
        Me.lblPriveleges_CompletedWork_View.Name = "lblPriveleges_CompletedWork_View"
        Me.lblPriveleges_CompletedWork_View.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_CompletedWork_View.TabIndex = 23
        '
        'lblPriveleges_WIP_Delete
        '
        Me.lblPriveleges_WIP_Delete.Image = CType(resources.GetObject("lblPriveleges_WIP_Delete.Image"), System.Drawing.Image)
        Me.lblPriveleges_WIP_Delete.Location = New System.Drawing.Point(370, 88)
        Me.lblPriveleges_WIP_Delete.Name = "lblPriveleges_WIP_Delete"
        Me.lblPriveleges_WIP_Delete.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_WIP_Delete.TabIndex = 22
        '
        'lblPriveleges_WIP_Modify
        '
        Me.lblPriveleges_WIP_Modify.Image = CType(resources.GetObject("lblPriveleges_WIP_Modify.Image"), System.Drawing.Image)
        Me.lblPriveleges_WIP_Modify.Location = New System.Drawing.Point(297, 88)
        Me.lblPriveleges_WIP_Modify.Name = "lblPriveleges_WIP_Modify"
        Me.lblPriveleges_WIP_Modify.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_WIP_Modify.TabIndex = 21
        '
        'lblPriveleges_WIP_Print
        '
        Me.lblPriveleges_WIP_Print.Image = CType(resources.GetObject("lblPriveleges_WIP_Print.Image"), System.Drawing.Image)
        Me.lblPriveleges_WIP_Print.Location = New System.Drawing.Point(224, 88)
        Me.lblPriveleges_WIP_Print.Name = "lblPriveleges_WIP_Print"
        Me.lblPriveleges_WIP_Print.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_WIP_Print.TabIndex = 20
        '
        'lblPriveleges_WIP_View
        '
        Me.lblPriveleges_WIP_View.Image = CType(resources.GetObject("lblPriveleges_WIP_View.Image"), System.Drawing.Image)
        Me.lblPriveleges_WIP_View.Location = New System.Drawing.Point(151, 88)
        Me.lblPriveleges_WIP_View.Name = "lblPriveleges_WIP_View"
        Me.lblPriveleges_WIP_View.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_WIP_View.TabIndex = 19
        '
        'lblPriveleges_PendingWork_Delete
        '
        Me.lblPriveleges_PendingWork_Delete.Image = CType(resources.GetObject("lblPriveleges_PendingWork_Delete.Image"), System.Drawing.Image)
        Me.lblPriveleges_PendingWork_Delete.Location = New System.Drawing.Point(370, 66)
        Me.lblPriveleges_PendingWork_Delete.Name = "lblPriveleges_PendingWork_Delete"
        Me.lblPriveleges_PendingWork_Delete.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_PendingWork_Delete.TabIndex = 18
        '
        'lblPriveleges_PendingWork_Modify
        '
        Me.lblPriveleges_PendingWork_Modify.Image = CType(resources.GetObject("lblPriveleges_PendingWork_Modify.Image"), System.Drawing.Image)
        Me.lblPriveleges_PendingWork_Modify.Location = New System.Drawing.Point(297, 66)
        Me.lblPriveleges_PendingWork_Modify.Name = "lblPriveleges_PendingWork_Modify"
        Me.lblPriveleges_PendingWork_Modify.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_PendingWork_Modify.TabIndex = 17
        '
        'lblPriveleges_PendingWork_Print
        '
        Me.lblPriveleges_PendingWork_Print.Image = CType(resources.GetObject("lblPriveleges_PendingWork_Print.Image"), System.Drawing.Image)
        Me.lblPriveleges_PendingWork_Print.Location = New System.Drawing.Point(224, 66)
        Me.lblPriveleges_PendingWork_Print.Name = "lblPriveleges_PendingWork_Print"
        Me.lblPriveleges_PendingWork_Print.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_PendingWork_Print.TabIndex = 16
        '
        'lblPriveleges_PendingWork_View
        '
        Me.lblPriveleges_PendingWork_View.Image = CType(resources.GetObject("lblPriveleges_PendingWork_View.Image"), System.Drawing.Image)
        Me.lblPriveleges_PendingWork_View.Location = New System.Drawing.Point(151, 66)
        Me.lblPriveleges_PendingWork_View.Name = "lblPriveleges_PendingWork_View"
        Me.lblPriveleges_PendingWork_View.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_PendingWork_View.TabIndex = 15
        '
        'lblPriveleges_Contacts_Delete
        '
        Me.lblPriveleges_Contacts_Delete.Image = CType(resources.GetObject("lblPriveleges_Contacts_Delete.Image"), System.Drawing.Image)
        Me.lblPriveleges_Contacts_Delete.Location = New System.Drawing.Point(370, 44)
        Me.lblPriveleges_Contacts_Delete.Name = "lblPriveleges_Contacts_Delete"
        Me.lblPriveleges_Contacts_Delete.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Contacts_Delete.TabIndex = 14
        '
        'lblPriveleges_Contacts_Modify
        '
        Me.lblPriveleges_Contacts_Modify.Image = CType(resources.GetObject("lblPriveleges_Contacts_Modify.Image"), System.Drawing.Image)
        Me.lblPriveleges_Contacts_Modify.Location = New System.Drawing.Point(297, 44)
        Me.lblPriveleges_Contacts_Modify.Name = "lblPriveleges_Contacts_Modify"
        Me.lblPriveleges_Contacts_Modify.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Contacts_Modify.TabIndex = 13
        '
        'lblPriveleges_Contacts_Print
        '
        Me.lblPriveleges_Contacts_Print.Image = CType(resources.GetObject("lblPriveleges_Contacts_Print.Image"), System.Drawing.Image)
        Me.lblPriveleges_Contacts_Print.Location = New System.Drawing.Point(224, 44)
        Me.lblPriveleges_Contacts_Print.Name = "lblPriveleges_Contacts_Print"
        Me.lblPriveleges_Contacts_Print.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Contacts_Print.TabIndex = 12
        '
        'lblPriveleges_Contacts_View
        '
        Me.lblPriveleges_Contacts_View.Image = CType(resources.GetObject("lblPriveleges_Contacts_View.Image"), System.Drawing.Image)
        Me.lblPriveleges_Contacts_View.Location = New System.Drawing.Point(151, 44)
        Me.lblPriveleges_Contacts_View.Name = "lblPriveleges_Contacts_View"
        Me.lblPriveleges_Contacts_View.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Contacts_View.TabIndex = 11
        '
        'lblPriveleges_Payments_Delete
        '
        Me.lblPriveleges_Payments_Delete.Image = CType(resources.GetObject("lblPriveleges_Payments_Delete.Image"), System.Drawing.Image)
        Me.lblPriveleges_Payments_Delete.Location = New System.Drawing.Point(370, 22)
        Me.lblPriveleges_Payments_Delete.Name = "lblPriveleges_Payments_Delete"
        Me.lblPriveleges_Payments_Delete.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Payments_Delete.TabIndex = 10
        '
        'lblPriveleges_Payments_Modify
        '
        Me.lblPriveleges_Payments_Modify.Image = CType(resources.GetObject("lblPriveleges_Payments_Modify.Image"), System.Drawing.Image)
        Me.lblPriveleges_Payments_Modify.Location = New System.Drawing.Point(297, 22)
        Me.lblPriveleges_Payments_Modify.Name = "lblPriveleges_Payments_Modify"
        Me.lblPriveleges_Payments_Modify.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Payments_Modify.TabIndex = 9
        '
        'lblPriveleges_Payments_Print
        '
        Me.lblPriveleges_Payments_Print.Image = CType(resources.GetObject("lblPriveleges_Payments_Print.Image"), System.Drawing.Image)
        Me.lblPriveleges_Payments_Print.Location = New System.Drawing.Point(224, 22)
        Me.lblPriveleges_Payments_Print.Name = "lblPriveleges_Payments_Print"
        Me.lblPriveleges_Payments_Print.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Payments_Print.TabIndex = 8
        '
        'lblPriveleges_Payments_View
        '
        Me.lblPriveleges_Payments_View.Image = CType(resources.GetObject("lblPriveleges_Payments_View.Image"), System.Drawing.Image)
        Me.lblPriveleges_Payments_View.Location = New System.Drawing.Point(151, 22)
        Me.lblPriveleges_Payments_View.Name = "lblPriveleges_Payments_View"
        Me.lblPriveleges_Payments_View.Size = New System.Drawing.Size(38, 21)
        Me.lblPriveleges_Payments_View.TabIndex = 7
        '
        'lblPriveleges_Management
        '
        Me.lblPriveleges_Management.AutoSize = True
        Me.lblPriveleges_Management.ContextMenu = Me.mnuPriveleges
        Me.lblPriveleges_Management.Location = New System.Drawing.Point(16, 156)
        Me.lblPriveleges_Management.Name = "lblPriveleges_Management"
        Me.lblPriveleges_Management.Size = New System.Drawing.Size(70, 16)
        Me.lblPriveleges_Management.TabIndex = 6
        Me.lblPriveleges_Management.Text = "Management"
        '
        'mnuPriveleges
        '
        Me.mnuPriveleges.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPriveleges_SelectAll, Me.mnuPriveleges_View, Me.mnuPriveleges_Print, Me.mnuPriveleges_Modify, Me.mnuPriveleges_Delete})
        '
        'mnuPriveleges_SelectAll
        '
        Me.mnuPriveleges_SelectAll.Index = 0
        Me.mnuPriveleges_SelectAll.RadioCheck = True
        Me.mnuPriveleges_SelectAll.Text = "All"
        '
        'mnuPriveleges_View
        '
        Me.mnuPriveleges_View.Index = 1
        Me.mnuPriveleges_View.RadioCheck = True
        Me.mnuPriveleges_View.ShowShortcut = False
        Me.mnuPriveleges_View.Text = "View"
        '
        'mnuPriveleges_Print
        '
        Me.mnuPriveleges_Print.Index = 2
        Me.mnuPriveleges_Print.RadioCheck = True
        Me.mnuPriveleges_Print.ShowShortcut = False
        Me.mnuPriveleges_Print.Text = "Print"
        '
        'mnuPriveleges_Modify
        '
        Me.mnuPriveleges_Modify.Index = 3
        Me.mnuPriveleges_Modify.Text = "Modify"
        '
        'mnuPriveleges_Delete
        '
        Me.mnuPriveleges_Delete.Index = 4
        Me.mnuPriveleges_Delete.RadioCheck = True
        Me.mnuPriveleges_Delete.ShowShortcut = False
        Me.mnuPriveleges_Delete.Text = "Delete"
        '
        'lblPriveleges_Costing
        '
        Me.lblPriveleges_Costing.AutoSize = True
        Me.lblPriveleges_Costing.ContextMenu = Me.mnuPriveleges
        Me.lblPriveleges_Costing.Location = New System.Drawing.Point(16, 134)
        Me.lblPriveleges_Costing.Name = "lblPriveleges_Costing"
        Me.lblPriveleges_Costing.Size = New System.Drawing.Size(43, 16)
        Me.lblPriveleges_Costing.TabIndex = 5
        Me.lblPriveleges_Costing.Text = "Costing"
        '
        'lblPriveleges_CompletedWork
        '
        Me.lblPriveleges_CompletedWork.AutoSize = True
        Me.lblPriveleges_CompletedWork.ContextMenu = Me.mnuPriveleges
        Me.lblPriveleges_CompletedWork.Location = New System.Drawing.Point(16, 112)
        Me.lblPriveleges_CompletedWork.Name = "lblPriveleges_CompletedWork"
        Me.lblPriveleges_CompletedWork.Size = New System.Drawing.Size(88, 16)
        Me.lblPriveleges_CompletedWork.TabIndex = 4
        Me.lblPriveleges_CompletedWork.Text = "Completed Work"
        '
        'lblPriveleges_WIP
        '
        Me.lblPriveleges_WIP.AutoSize = True
        Me.lblPriveleges_WIP.ContextMenu = Me.mnuPriveleges
        Me.lblPriveleges_WIP.Location = New System.Drawing.Point(16, 90)
        Me.lblPriveleges_WIP.Name = "lblPriveleges_WIP"
        Me.lblPriveleges_WIP.Size = New System.Drawing.Size(91, 16)
        Me.lblPriveleges_WIP.TabIndex = 3
        Me.lblPriveleges_WIP.Text = "Work In Progress"
        '
        'lblPriveleges_PendingWork
        '
        Me.lblPriveleges_PendingWork.AutoSize = True
        Me.lblPriveleges_PendingWork.ContextMenu = Me.mnuPriveleges
        Me.lblPriveleges_PendingWork.Location = New System.Drawing.Point(16, 68)
        Me.lblPriveleges_PendingWork.Name = "lblPriveleges_PendingWork"
        Me.lblPriveleges_PendingWork.Size = New System.Drawing.Size(75, 16)
        Me.lblPriveleges_PendingWork.TabIndex = 2
        Me.lblPriveleges_PendingWork.Text = "Pending Work"
        '
        'lblPriveleges_Contacts
        '
        Me.lblPriveleges_Contacts.AutoSize = True
        Me.lblPriveleges_Contacts.ContextMenu = Me.mnuPriveleges
        Me.lblPriveleges_Contacts.Location = New System.Drawing.Point(16, 46)
        Me.lblPriveleges_Contacts.Name = "lblPriveleges_Contacts"
        Me.lblPriveleges_Contacts.Size = New System.Drawing.Size(49, 16)
        Me.lblPriveleges_Contacts.TabIndex = 1
        Me.lblPriveleges_Contacts.Text = "Contacts"
        '
        'lblPriveleges_Payments
        '
        Me.lblPriveleges_Payments.AutoSize = True
        Me.lblPriveleges_Payments.ContextMenu = Me.mnuPriveleges
        Me.lblPriveleges_Payments.Location = New System.Drawing.Point(16, 24)
        Me.lblPriveleges_Payments.Name = "lblPriveleges_Payments"
        Me.lblPriveleges_Payments.Size = New System.Drawing.Size(55, 16)
        Me.lblPriveleges_Payments.TabIndex = 0
        Me.lblPriveleges_Payments.Text = "Payments"
        '
        'cmdUserSecurity_UserPriveleges_Clear
        '
        Me.cmdUserSecurity_UserPriveleges_Clear.Location = New System.Drawing.Point(12, 227)
        Me.cmdUserSecurity_UserPriveleges_Clear.Name = "cmdUserSecurity_UserPriveleges_Clear"
        Me.cmdUserSecurity_UserPriveleges_Clear.Size = New System.Drawing.Size(91, 20)
        Me.cmdUserSecurity_UserPriveleges_Clear.TabIndex = 5
        Me.cmdUserSecurity_UserPriveleges_Clear.Text = "Clear"
        '
        'imgUserSecurity
        '
        Me.imgUserSecurity.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgUserSecurity.ImageStream = CType(resources.GetObject("imgUserSecurity.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgUserSecurity.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdUserSecurity_Save
        '
        Me.cmdUserSecurity_Save.Enabled = False
        Me.cmdUserSecurity_Save.Location = New System.Drawing.Point(417, 304)
        Me.cmdUserSecurity_Save.Name = "cmdUserSecurity_Save"
        Me.cmdUserSecurity_Save.Size = New System.Drawing.Size(75, 20)
        Me.cmdUserSecurity_Save.TabIndex = 1
        Me.cmdUserSecurity_Save.Text = "Save"
        '
        'Setup_UsersSecurity
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(503, 330)
        Me.Controls.Add(Me.cmdUserSecurity_Save)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Setup_UsersSecurity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " User Security"
        Me.TabControl1.ResumeLayout(False)
        Me.tbpStats.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.tbpPriveleges.ResumeLayout(False)
        Me.tbUserSecurity_Priveleges.ResumeLayout(False)
        Me.tbAdministration.ResumeLayout(False)
        Me.tbReports_Settings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
