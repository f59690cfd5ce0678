Imports EltaLio.Fixed
Imports EltaLio.Core.Interface.Objects
Imports EltaLio.Financial.Reports

Partial Public Class PartsManagement
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Friend WithEvents mitemAddMiscNoVendor As System.Windows.Forms.MenuItem
    Friend WithEvents mitemAddMiscPrefVendor As System.Windows.Forms.MenuItem

    Friend WithEvents formProvider As FormProvider

    Friend WithEvents lblCustInfo As System.Windows.Forms.Label
    Friend WithEvents optViewReturns As System.Windows.Forms.RadioButton
    Friend WithEvents grpStatus As System.Windows.Forms.GroupBox
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents cboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents cboProgress As System.Windows.Forms.ComboBox
    Friend WithEvents cmenuAddInvoice As System.Windows.Forms.ContextMenu
    Friend WithEvents mitemAddVendor As System.Windows.Forms.MenuItem
    Friend WithEvents mitemAddPrefVendor As System.Windows.Forms.MenuItem
    Friend WithEvents cmenuPOSent As System.Windows.Forms.ContextMenu
    Friend WithEvents mitemPOSentPhone As System.Windows.Forms.MenuItem
    Friend WithEvents mitemPOSentFax As System.Windows.Forms.MenuItem
    Friend WithEvents mitemPOSentEmail As System.Windows.Forms.MenuItem
    Friend WithEvents mitemPOSentOther As System.Windows.Forms.MenuItem
    Friend WithEvents mitemLIReturnNotDelivered As System.Windows.Forms.MenuItem

    Friend WithEvents gridLines As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblInUse As System.Windows.Forms.Label
    Friend WithEvents QuickAddVendor As System.Windows.Forms.MenuItem
    Friend WithEvents ttipInUse As System.Windows.Forms.ToolTip
    Friend WithEvents grpPartTypes As System.Windows.Forms.GroupBox
    Friend WithEvents optShowAllLines As System.Windows.Forms.RadioButton
    Friend WithEvents optShowParts_Sublet As System.Windows.Forms.RadioButton
    Friend WithEvents optShowParts As System.Windows.Forms.RadioButton
    Friend WithEvents chkShowParts As System.Windows.Forms.CheckBox
    Friend WithEvents cmenuAddVendor As System.Windows.Forms.ContextMenu
    Friend WithEvents AddVendor As System.Windows.Forms.MenuItem
#End Region
End Class
