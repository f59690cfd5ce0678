Partial Class Setup_UsersSecurity
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmdSetSelectedDefaultRole As System.Windows.Forms.Button
    Friend WithEvents lblPriveleges_GLSetup_Enabled As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Security_Enabled As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Invoices_Enabled As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_PurchaseOrders_Enabled As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Scheduling_Enabled As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_GLSetup As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Security As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Invoices As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_PurchaseOrders As System.Windows.Forms.Label
    Friend WithEvents lblPriveleges_Scheduling As System.Windows.Forms.Label
End Class
