' Handles the parts form's return and add-vendor menu clicks and checks whether the current user
' may save. A return click walks every selected grid row and passes the clicked menu item's text
' to the matching line type's return method. It then refreshes the form after each row. The
' privilege check counts the user's matching rows in UserPrivs and treats any error as no
' permission.
Imports System.Data.SqlClient
Imports EltaLio.Core.DataAccess
Imports EltaLio.Core.Library
Imports EltaLio.Core.Controls

Partial Public Class PartsManagement
    Inherits System.Windows.Forms.Form
    'Enums
    Private Enum ViewTypes
        None
        LineItems
        PurchaseOrder
        VendorInvoice
        MiscCosts
        Returns
    End Enum
    'Attributes
#Region "Parts Events"
    'Return Dropdown
    Private Sub ReturnItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitemLIReturnCoreReturn.Click, mitemLIReturnDamaged.Click, _
                            mitemLIReturnIncorrectPart.Click, mitemLIReturnNotDelivered.Click, _
                            mitemLIReturnNotNeeded.Click, mitemLIReturnNotOrdered.Click, _
                            mitemLIReturnNotUsed.Click, mitemLIReturnPoorFit.Click, _
                            mitemLIReturnPoorQuality.Click
        ' The clicked item's caption is what each row's return method receives, so the menu text
        ' itself is the return reason.
        Dim selectedMenuItem As System.Windows.Forms.MenuItem = CType(sender, System.Windows.Forms.MenuItem)
        For x As Integer = 0 To Me.gridLines.SelectedItems.Count - 1
            Dim blnIsProcessed As Boolean = True
            ' blnIsProcessed is always True, so each test reduces to the TypeOf check; a row
            ' matches at most one branch, and rows of other types are skipped.
            If blnIsProcessed = TypeOf Me.gridLines.SelectedItems(x).GetRow.DataRow Is Lineitem Then
                Dim currentLine As Lineitem = Me.gridLines.SelectedItems(x).GetRow.DataRow
                currentLine.ReturnLine(selectedMenuItem.Text)
            ElseIf blnIsProcessed = TypeOf Me.gridLines.SelectedItems(x).GetRow.DataRow Is POLine Then
                Dim currentLine As POLine = Me.gridLines.SelectedItems(x).GetRow.DataRow
                currentLine.ReturnLine(selectedMenuItem.Text)
            ElseIf blnIsProcessed = TypeOf Me.gridLines.SelectedItems(x).GetRow.DataRow Is VILine Then
                Dim currentLine As VILine = Me.gridLines.SelectedItems(x).GetRow.DataRow
                currentLine.ReturnLine(selectedMenuItem.Text)
            ElseIf blnIsProcessed = TypeOf Me.gridLines.SelectedItems(x).GetRow.DataRow Is OtherCost Then
                Dim currentLine As OtherCost = Me.gridLines.SelectedItems(x).GetRow.DataRow
                currentLine.ReturnOtherCost(selectedMenuItem.Text)
            End If
            ' Runs once per selected row, even for rows that matched no branch.
            Me.RefreshValues()
            ' Only Lineitem rows trigger the line-item view adjustment.
            If TypeOf Me.gridLines.SelectedItems(x).GetRow.DataRow Is Lineitem Then Me.AdjustLineItemView()
        Next
    End Sub
    'Add Vendor Dropdown
    Private Sub AddVendor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddVendor.Click, QuickAddVendor.Click
        ' The constructor gets the clicked item's caption; the instance is not kept after the
        ' handler returns.
        Dim vendorAdd As New AddNewVendor(CType(sender, System.Windows.Forms.MenuItem).Text)
    End Sub
#End Region
#Region "Parts Functions"
    Private Function UserHasSavePrivileges() As Boolean
        Try
            Dim moConnection As New Connection(False)
            Dim query As String
            Dim intAmount As Integer
            Dim user As String = Nothing
            user = Connection.UserID
            ' Single quotes in the user ID are doubled so the string literal stays closed; any one
            ' of the three privileges counts.
            query = "SELECT COUNT(Pkey) FROM UserPrivs WHERE UserID = '" & Replace(user, "'", "''") & "' AND (Privilege = 'Admin' OR Privilege = 'PartsA' OR Privilege = 'PartsM')"
            intAmount = Convert.ToInt32(moConnection.GetScalar(query))
            ' Any count above zero grants save rights, so duplicate privilege rows have no extra
            ' effect.
            If intAmount > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any failure, such as the connection or the conversion, denies saving rather than
            ' allowing it.
            Return False
        End Try
    End Function
    Private Sub ShowUserNoPrivilegesMessage()
        MessageBox.Show("You do not have privileges to save.", "Save", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
#End Region
End Class
