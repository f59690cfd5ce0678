Partial Public Class Setup_UsersSecurity
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdUserSecurity_Save As System.Windows.Forms.Button
    Friend WithEvents tbUserSecurity_Priveleges As System.Windows.Forms.TabControl
    Friend WithEvents tbAdministration As System.Windows.Forms.TabPage
    Friend WithEvents tbReports_Settings As System.Windows.Forms.TabPage
    Friend WithEvents lblPriveleges_Payments_View As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Payments_Print As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Payments_Modify As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Payments_Delete As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Contacts_View As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Contacts_Print As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Contacts_Modify As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Contacts_Delete As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_PendingWork_View As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_PendingWork_Print As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_PendingWork_Delete As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_WIP_View As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_WIP_Print As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_WIP_Modify As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_WIP_Delete As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_CompletedWork_View As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_CompletedWork_Print As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_CompletedWork_Modify As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_CompletedWork_Delete As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Costing_View As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Costing_Print As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Costing_Modify As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Costing_Delete As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Management_View As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Management_Print As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Management_Modify As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Management_Delete As System.Windows.Forms.Label
    Friend WithEvents mnuPriveleges As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuPriveleges_View As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPriveleges_Print As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPriveleges_Modify As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPriveleges_Delete As System.Windows.Forms.MenuItem
    Friend WithEvents lblPriveleges_Management As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Costing As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_CompletedWork As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_WIP As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_PendingWork As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Contacts As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Payments As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_ProductionReports_Enabled As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_FinancialReports_Enabled As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_ImportExport_Enabled As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_CompanySetup_Enabled As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Administrator_Enabled As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_ProductionReports As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_FinancialReports As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_ImportExport As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_CompanySetup As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Administrator As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_PendingWork_Modify As System.Windows.Forms.Label
    Friend WithEvents mnuPriveleges_SelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label

    Friend WithEvents cbDefaultRoles As System.Windows.Forms.ComboBox

End Class
