' Implements IEltaLio by passing each call to library, form or report code. Sign-in goes to the
' library's security principal. Purchase-order and vendor-invoice calls load the work order
' afresh, find the item by ID, open its editor and save the whole work order only when the dialog
' returns OK. Report calls build a report object and send it to PrintReport, which picks email,
' printer or screen. The class keeps no fields, so calls share no state and may come in any order.
Imports EltaLio.Core.Library
Imports EltaLio.Core.Reports

''' <summary>
''' Carries out the IEltaLio calls by opening the work-order dialogs and reports and passing
''' sign-in, mail and audit requests through.
''' </summary>
Public Class VBExtender
  Implements IEltaLio

#Region " Connection "

  Public Sub Login(ByVal UserID As String, ByVal Password As String, ByVal Database As String, ByVal Server As String) Implements IEltaLio.Login

    Try
      ' Exceptions thrown by the library sign-in reach the caller rather than being handled here.
      EltaLio.Core.Library.Security.BusinessPrincipal.Login(UserID, Password, Database, Server)

    Catch ex As Exception
      Throw ex
    End Try

  End Sub

#End Region

#Region " Component Parts Form "

  Public Sub ShowPartsManagement(ByVal WOID As Integer, ByVal strInUse As String) Implements IEltaLio.ShowPartsManagement

    Dim dlg As New PartsManagement
    dlg.ShowDialog(WOID, strInUse)

  End Sub

#End Region

#Region " Purchase Order Form "

  Public Sub ShowPurchaseOrder(ByVal WOID As Integer, ByVal POID As Integer) Implements IEltaLio.ShowPurchaseOrder

    Dim po As EltaLio.Core.Library.PurchaseOrder
    ' The work order is loaded on every call, so any earlier unsaved edits from another call are
    ' not seen here.
    Dim two As Workorder = Workorder.GetWorkorder(WOID)
    Dim i As Integer

    ' Linear search: the first order whose ID matches wins. With order IDs 3 and 7 and POID 7, the
    ' loop stops at index 1. With no match, po stays Nothing and no dialog opens.
    For i = 0 To two.PurchaseOrders.Count - 1
      If two.PurchaseOrders(i).ID = POID Then
        po = two.PurchaseOrders(i)
        Exit For
      End If
    Next

    If Not po Is Nothing Then
      Dim frm As New EditPO
      ' The editor gets the order object held in this work order's collection. The work order is
      ' saved as a whole, and only on OK, so Cancel leaves nothing saved.
      If frm.ShowDialog(po) = DialogResult.OK Then
        two.Save()
      End If
    End If

  End Sub

#End Region

#Region " Vendor Invoice Form "

  Public Sub ShowVendorInvoice(ByVal WOID As Integer, ByVal VIID As Integer) Implements IEltaLio.ShowVendorInvoice
    Dim vi As EltaLio.Core.Library.VendorInvoice
    Dim two As Workorder = Workorder.GetWorkorder(WOID)
    Dim i As Integer

    ' Same lookup as for purchase orders. An unknown VIID means the editor is never shown.
    For i = 0 To two.VendorInvoices.Count - 1
      If two.VendorInvoices(i).ID = VIID Then
        vi = two.VendorInvoices(i)
        Exit For
      End If
    Next

    If Not vi Is Nothing Then
      Dim frm As New EditVI
      If frm.ShowDialog(vi) = DialogResult.OK Then
        two.Save()
      End If
    End If

  End Sub

#End Region

#Region " Preferred Vendor Form "

  Public Sub EditPreferredVendors() Implements IEltaLio.EditPreferredVendors
    Dim dlg As New EditPreferredVendor
    dlg.ShowDialog()

  End Sub

#End Region

#Region " Reporting "

  Public Sub PrintPurchaseOrderForm(ByVal WOID As Integer, ByVal POID As Integer, ByVal Destination As IEltaLio.PrintDestinations) Implements IEltaLio.PrintPurchaseOrderForm
    Dim po As EltaLio.Core.Library.PurchaseOrder
    Dim two As Workorder = Workorder.GetWorkorder(WOID)
    Dim i As Integer

    For i = 0 To two.PurchaseOrders.Count - 1
      If two.PurchaseOrders(i).ID = POID Then
        po = two.PurchaseOrders(i)
        Exit For
      End If
    Next

    ' If the ID is not found, the call returns without printing and gives no sign of it.
    If Not po Is Nothing Then

      PrintReport(New EltaLio.Core.Reports.PurchaseOrderForm(po), Destination)

    End If
  End Sub

  Public Sub PrintWOPartsStatusReport(ByVal WOID As Integer, ByVal Destination As IEltaLio.PrintDestinations) Implements IEltaLio.PrintWOPartsStatusReport
    PrintReport(New EltaLio.Core.Reports.WOPartsStatusReport(WOID), Destination)
  End Sub

  Public Sub PrintRepairWorksheetByTechForm(ByVal WOID As Integer, ByVal GLCode As String, ByVal Destination As IEltaLio.PrintDestinations) Implements IEltaLio.PrintRepairWorksheetByTechForm
    PrintReport(New EltaLio.Core.Reports.RepairWorksheetTechForm(WOID, GLCode), Destination)
  End Sub

  ''' <summary>
  ''' Only the three listed destinations do anything. Any other enum value leaves the report unsent.
  ''' </summary>
  Private Sub PrintReport(ByVal rep As ReportBase, ByVal Destination As IEltaLio.PrintDestinations)
    Select Case Destination
      Case IEltaLio.PrintDestinations.Email
        rep.Email()
      Case IEltaLio.PrintDestinations.Printer
        rep.Print()
      Case IEltaLio.PrintDestinations.Screen
        rep.Preview()
    End Select
  End Sub

  ''' <summary>
  ''' ShowDialog defaults to False and is passed through unchanged to Message.SendMail.
  ''' </summary>
  Public Sub SendMail(ByVal ToAddress As String, ByVal Subject As String, ByVal Body As String, Optional ByVal ShowDialog As Boolean = False) Implements IEltaLio.SendMail
    Dim m As New Message

    m.SendMail(ToAddress, Subject, Body, ShowDialog)


  End Sub
#End Region

#Region " Audits "

  Public Sub AddAuditNote(ByVal Note As String) Implements IEltaLio.AddAuditNote

    EltaLio.Core.Library.AddAuditNote.SetAddAuditNote(Note)

  End Sub

#End Region
  Public Sub ShowAssignments(ByVal WOID As Integer) Implements IEltaLio.ShowAssignments
    Dim dlg As New EditAssignments
    dlg.ShowDialog(WOID)
  End Sub

#Region "Autofocus"
  ''' <summary>
  ''' The connection details go straight to the setup dialog's constructor and do not depend on an
  ''' earlier Login call.
  ''' </summary>
  Public Sub ShowAutoFocusSetup(ByVal Server As String, ByVal Database As String, ByVal User As String, ByVal Password As String) Implements IEltaLio.ShowAutoFocusSetup

    Dim dlg As New AutoFocus_Setup(Server, Database, User, Password)
    dlg.ShowDialog()

  End Sub
#End Region

End Class
