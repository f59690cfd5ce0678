''' <summary>
''' Declares a contract for a component that logs in to a database on a server, opens work-order
''' screens (parts, purchase orders, vendor invoices, assignments, preferred vendors), prints
''' work-order forms and reports, sends mail and records audit notes. The print methods take a
''' PrintDestinations value that selects screen, printer or email.
''' </summary>
Public Interface IEltaLio

    ''' <summary>
    ''' The integer values are set explicitly, so each member keeps its code even if members are
    ''' reordered.
    ''' </summary>
    Enum PrintDestinations
        Screen = 0
        Printer = 1
        Email = 2
    End Enum

    Sub Login(ByVal UserID As String, ByVal Password As String, ByVal Database As String, ByVal Server As String)

    Sub ShowPartsManagement(ByVal WOID As Integer, ByVal strInUse As String)

    Sub ShowPurchaseOrder(ByVal WOID As Integer, ByVal POID As Integer)
    Sub ShowVendorInvoice(ByVal WOID As Integer, ByVal VIID As Integer)
    Sub EditPreferredVendors()
    Sub PrintPurchaseOrderForm(ByVal WOID As Integer, ByVal POID As Integer, ByVal Destination As PrintDestinations)

    Sub PrintWOPartsStatusReport(ByVal WOID As Integer, ByVal Destination As PrintDestinations)
    Sub PrintRepairWorksheetByTechForm(ByVal WOID As Integer, ByVal GLCode As String, ByVal Destination As PrintDestinations)

    ''' <summary>
    ''' Callers that omit ShowDialog pass False.
    ''' </summary>
    Sub SendMail(ByVal ToAddress As String, ByVal Subject As String, ByVal Body As String, Optional ByVal ShowDialog As Boolean = False)

    Sub AddAuditNote(ByVal Note As String)

    Sub ShowAssignments(ByVal WOID As Integer)

    Sub ShowAutoFocusSetup(ByVal Server As String, ByVal Database As String, ByVal User As String, ByVal Password As String)

End Interface
