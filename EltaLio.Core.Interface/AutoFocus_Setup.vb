' Settings form that declares the controls for each setup area: company information, invoice
' limits and percentages, purchase order numbering, accounting package choice, security users,
' file locations and others. Each area has a lblSetup_ label and a pnSetup_ panel, and one save
' button is shared. Alongside the controls it keeps private connection-style strings and a user
' list, and it cleans up its component container on disposal. Control fields start as Nothing, and
' the constructor runs InitializeComponent straight after base Form construction, so code that
' reads these fields belongs after the constructor has returned.
Partial Public Class AutoFocus_Setup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend keeps each control visible to the whole assembly. WithEvents lets methods bind to its
    ''' events with Handles clauses. Assigning a different instance to one of these fields moves
    ''' those bindings onto the new instance.
    ''' </summary>
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtSetup_Invoice_LocalSaleTaxHeading As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtSetup_Invoice_GSTPercent As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtSetup_Invoice_PMProfit As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtSetup_Invoice_BMProfit As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtSetup_Invoice_LastWorkOrderNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    ''' <summary>
    ''' The invoice values such as percents, profits, day counts and limits are plain text boxes.
    ''' Any code that uses them as numbers must parse them and decide what happens with empty or
    ''' non-numeric text.
    ''' </summary>
    Friend WithEvents txtSetup_Invoice_ReceivableActionDays As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtSetup_Invoice_AdjustmentLimit As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The setup panels are separate containers, one per section. Which one the user sees depends
    ''' on how Visible or ordering is set on them, not on anything in these declarations.
    ''' </summary>
    Friend WithEvents pnSetup_Settings As System.Windows.Forms.Panel
    Friend WithEvents pnSetup_Scheduling As System.Windows.Forms.Panel
    Friend WithEvents pnSetup_ImportTranslation As System.Windows.Forms.Panel
    Friend WithEvents pnSetup_UserDefinedFields As System.Windows.Forms.Panel
    Friend WithEvents pnSetup_UserDefined As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnSetup_ZipCodes As System.Windows.Forms.Panel
    Friend WithEvents pnSetup_AutoComplete As System.Windows.Forms.Panel
    Friend WithEvents pnSetup_PurchaseOrder As System.Windows.Forms.Panel
    Friend WithEvents pnSetup_Departments As System.Windows.Forms.Panel
    Friend WithEvents pnSetup_Invoice As System.Windows.Forms.Panel
    Friend WithEvents pnSetup_FileLocations As System.Windows.Forms.Panel
    Friend WithEvents pnSetup_GeneralLedger As System.Windows.Forms.Panel
    Friend WithEvents pnSetup_Security As System.Windows.Forms.Panel
    Friend WithEvents pnSetup_Selections As System.Windows.Forms.Panel
    ''' <summary>
    ''' The lblSetup_ labels pair with the pnSetup_ panels by name. Renaming one side means checking
    ''' any code that matches them up.
    ''' </summary>
    Friend WithEvents lblSetup_Settings As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents chkSetup_Invoice_CloseWithAdjustments As System.Windows.Forms.CheckBox
    Friend WithEvents chkSetup_Invoice_WhackAMole As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons exclude each other only within the same parent container. The parent each
    ''' option is placed in therefore decides which choices cancel one another, for example the
    ''' prefix options against the assignment options.
    ''' </summary>
    Friend WithEvents rdoSetup_PO_NumberPrefix_None As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSetup_PO_NumberPrefix_LettersofContactName As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSetup_CompanyInfo_DisclaimerReports As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' A NumericUpDown exposes a Decimal Value that stays between its Minimum and Maximum
    ''' properties. Setting Value outside that range throws.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents rdoSetup_PO_NumberPrefix_Custom As System.Windows.Forms.RadioButton
    Friend WithEvents txtSetup_PO_NumberPrefix_Custom As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoSetup_PO_NumberAssignment_None As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSetup_PO_NumberAssignment_AutomaticallyIncrement As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSetup_PO_NumberAssignment_UseWorkOrderNumber As System.Windows.Forms.RadioButton
    Friend WithEvents Label28 As System.Windows.Forms.Label
    ''' <summary>
    ''' The next PO number is kept as text here. Code that increments it must parse it first and
    ''' write the result back.
    ''' </summary>
    Friend WithEvents txtSetup_PO_NumberAssignment_NextPONumber As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    ''' <summary>
    ''' The users list shows entries with images taken from imgSecurityUsers. The three menu items
    ''' below act on the list, and a modify or delete action needs a selected item to act on.
    ''' </summary>
    Friend WithEvents lsvSetup_Security_Users As System.Windows.Forms.ListView
    Friend WithEvents imgSecurityUsers As System.Windows.Forms.ImageList
    Friend WithEvents rdoSetup_CompanyInfo_DisclaimerPO As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' ContextMenu with MenuItem entries is the older WinForms menu model. Each item raises Click,
    ''' which a WithEvents Handles clause can catch.
    ''' </summary>
    Friend WithEvents mnuUserSecurity As System.Windows.Forms.ContextMenu
    Friend WithEvents ttUserSecurity As System.Windows.Forms.ToolTip
    Friend WithEvents mnuUserSecurity_AddNewUser As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUserSecurity_ModifyUser As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUserSecurity_DeleteUser As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The single save button serves every setup panel.
    ''' </summary>
    Friend WithEvents cmdSaveSetups As System.Windows.Forms.Button
    Friend WithEvents lblSetup_CompanyInfo As System.Windows.Forms.Label
    Friend WithEvents lblSetup_Security As System.Windows.Forms.Label
    Friend WithEvents lblSetup_GeneralLedgerCodes As System.Windows.Forms.Label
    Friend WithEvents lblSetup_FileLocations As System.Windows.Forms.Label
    Friend WithEvents lblSetup_Invoice As System.Windows.Forms.Label
    Friend WithEvents lblSetup_Departments As System.Windows.Forms.Label
    Friend WithEvents rdoSetup_CompanyInfo_DisclaimerInvoice As System.Windows.Forms.RadioButton
    Friend WithEvents lblSetup_PO As System.Windows.Forms.Label
    Friend WithEvents lblSetup_AutoComplete As System.Windows.Forms.Label
    Friend WithEvents lblSetup_ZipCodes As System.Windows.Forms.Label
    Friend WithEvents lblSetup_UserDefinedFields As System.Windows.Forms.Label
    Friend WithEvents lblSetup_ImportTranslation As System.Windows.Forms.Label
    Friend WithEvents lblSetup_Scheduling As System.Windows.Forms.Label
    Friend WithEvents pnSetup_CompanyInfo As System.Windows.Forms.Panel
    Friend WithEvents tbcCompanyInfo As System.Windows.Forms.TabControl
    Friend WithEvents tpSetup_CompanyInfo_General As System.Windows.Forms.TabPage
    Friend WithEvents tbpSetup_CompanyInfo_PrimaryAddress As System.Windows.Forms.TabPage
    Friend WithEvents tbpSetup_CompanyInfo_SecondayrAddress As System.Windows.Forms.TabPage
    Friend WithEvents tbpSetup_CompanyInfo_Disclaimers As System.Windows.Forms.TabPage
    Friend WithEvents rdoSetup_CompanyInfo_DisclaimerWorkorder As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSetup_CompanyInfo_ReplyeMail As System.Windows.Forms.TextBox
    Friend WithEvents txtSetup_CompanyInfo_FAX As System.Windows.Forms.TextBox
    Friend WithEvents txtSetup_CompanyInfo_Phone As System.Windows.Forms.TextBox
    Friend WithEvents txtSetup_CompanyInfo_StateTaxID As System.Windows.Forms.TextBox
    Friend WithEvents txtSetup_CompanyInfo_FedTaxID As System.Windows.Forms.TextBox
    Friend WithEvents txtSetup_CompanyInfo_CompanyName As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoSetup_CompanyInfo_DisclaimerEstimate As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rdoSetup_Accounting_Quickbooks As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSetup_Accounting_BusinessWorks As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSetup_Accounting_PeachTree As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtSetup_Invoice_TaxAdjustmentLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtSetup_CompanyInfo_PAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSetup_CompanyInfo_PAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtSetup_CompanyInfo_PCity As System.Windows.Forms.TextBox
    Friend WithEvents txtSetup_CompanyInfo_PState As System.Windows.Forms.TextBox
    Friend WithEvents txtSetup_CompanyInfo_PZip As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label

    ''' <summary>
    ''' IContainer holding the non-control components added through the form's component container.
    ''' Dispose below releases it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Class-level Dim declares private fields, so these four strings start as Nothing until
    ''' assigned. Code that concatenates or compares them before assignment must allow for that.
    ''' </summary>
    Dim _serverName, _databaseName, _userName, _password As String
    ''' <summary>
    ''' An untyped ArrayList, created during construction after the base constructor and before
    ''' InitializeComponent runs. It is never Nothing inside this class. Items come back as Object
    ''' and need a cast.
    ''' </summary>
    Dim Users As New ArrayList

    ''' <summary>
    ''' MyBase.New must come first, because the base Form has to exist before any control is created
    ''' or added.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose (disposing True). components
        ' can be Nothing when the form holds no container-tracked components, which the IsNot
        ' Nothing test guards.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is True. It lets Form release its controls
        ' and window handle.
        MyBase.Dispose(disposing)
    End Sub
End Class
