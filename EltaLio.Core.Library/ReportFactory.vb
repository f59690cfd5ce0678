' Declares the vendor profile contract and an accounting contract. PurchaseOrders and OtherCosts
' accept an IProfileVendor, and PurchaseOrders reads its CompanyName for display lists.
Imports CSLA
Public Interface IProfileVendor
    Property CompanyName() As String
    Property ProfitPct() As Integer
    Property PhonNum1() As String
    ReadOnly Property VendorID() As Integer
    ReadOnly Property Address1Line1() As String
    ReadOnly Property Address1Line2() As String
    Property DaysTillLate() As Integer
    Property Email() As String
    Property FaxNum() As String
    Property Terms() As String
    Property DueDays() As Integer
    Property AttnTo() As String

    ''' <summary>
    ''' Implementers expose the CSLA create step and a Save that returns the saved BusinessBase.
    ''' </summary>
    Overloads Sub DataPortal_Create(ByVal Criteria As Object)
    Function Save() As BusinessBase
End Interface

Public Interface IAccountingInterface
    Sub UpdateOrCreateVendor(ByVal Vendor As Profile)
    Sub UpdateOrCreateSummaryVendorInvoice(ByVal VI As VendorInvoice)
    Sub UpdateOrCreateDetailedVendorInvoice(ByVal VI As VendorInvoice)
End Interface
