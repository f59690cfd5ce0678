' Shows and hides privilege marker labels on the user security form. enablePriveleges switches the
' area labels on or off together and clears the privilege settings when switching them off.
' enableSelectedPrivelege runs from a context menu item: it builds a marker label name from the
' label the menu was opened on and the item's text, then finds that label on the second tab page
' through getControlFromName. getControlFromName looks up a child control by name.
Partial Public Class Setup_UsersSecurity
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the same enabled state on all sixteen area labels.
    ''' </summary>
    Private Sub enablePriveleges(ByVal enablePrivelege As Boolean)
        lblPriveleges_CompanySetup.Enabled = enablePrivelege
        lblPriveleges_ImportExport.Enabled = enablePrivelege
        lblPriveleges_FinancialReports.Enabled = enablePrivelege
        lblPriveleges_ProductionReports.Enabled = enablePrivelege
        lblPriveleges_GLSetup.Enabled = enablePrivelege
        lblPriveleges_Invoices.Enabled = enablePrivelege
        lblPriveleges_PurchaseOrders.Enabled = enablePrivelege
        lblPriveleges_Security.Enabled = enablePrivelege
        lblPriveleges_Scheduling.Enabled = enablePrivelege
        lblPriveleges_Payments.Enabled = enablePrivelege
        lblPriveleges_Contacts.Enabled = enablePrivelege
        lblPriveleges_PendingWork.Enabled = enablePrivelege
        lblPriveleges_WIP.Enabled = enablePrivelege
        lblPriveleges_CompletedWork.Enabled = enablePrivelege
        lblPriveleges_Costing.Enabled = enablePrivelege
        lblPriveleges_Management.Enabled = enablePrivelege
        ' Settings are cleared only when disabling; enabling leaves them as they were.
        If enablePrivelege = False Then
            clearPrivelegesSettings(False, False)
        End If
    End Sub

    Private Sub enableSelectedPrivelege(ByVal selectedMenu As System.Windows.Forms.MenuItem)
        Dim selectedLabel As Label
        Dim lblName As String = "lblPriveleges_"

        ' Only these seven area labels add an area part to the name. From any other source label
        ' the name is "lblPriveleges_" plus the action, for example "lblPriveleges_View". From
        ' "lblPriveleges_WIP" with item "Print", the name becomes "lblPriveleges_WIP_Print".
        Dim tempControlName As String = selectedMenu.Parent().GetContextMenu.SourceControl.Name
        Select Case tempControlName
            Case "lblPriveleges_Payments" : lblName += "Payments_"
            Case "lblPriveleges_Contacts" : lblName += "Contacts_"
            Case "lblPriveleges_PendingWork" : lblName += "PendingWork_"
            Case "lblPriveleges_WIP" : lblName += "WIP_"
            Case "lblPriveleges_CompletedWork" : lblName += "CompletedWork_"
            Case "lblPriveleges_Costing" : lblName += "Costing_"
            Case "lblPriveleges_Management" : lblName += "Management_"
        End Select

        Select Case selectedMenu.Text
            Case "View" : lblName += "View"
            Case "Print" : lblName += "Print"
            Case "Modify" : lblName += "Modify"
            Case "Delete" : lblName += "Delete"
            Case Else
                ' Any menu text other than the four names shows all four markers of the area,
                ' whatever each one showed before.
                Dim subControlName As String = lblName
                For i As Integer = 1 To 4
                    Select Case i
                        Case 1 : subControlName = lblName + "View"
                        Case 2 : subControlName = lblName + "Print"
                        Case 3 : subControlName = lblName + "Modify"
                        Case 4 : subControlName = lblName + "Delete"
                    End Select
                    ' TabPages(1) is the second tab page, because the index is zero-based.
                    selectedLabel = getControlFromName(tbUserSecurity_Priveleges.TabPages(1), subControlName)
                    selectedLabel.Visible = True
                Next : Exit Sub
        End Select

        selectedLabel = getControlFromName(tbUserSecurity_Priveleges.TabPages(1), lblName)
        ' Each click toggles the marker: a shown label is hidden and a hidden one is shown.
        If selectedLabel.Visible = False Then selectedLabel.Visible = True Else selectedLabel.Visible = False
    End Sub

    ''' <summary>
    ''' Searches only the direct children of the given control, not nested ones, and returns the
    ''' first whose name matches, ignoring case and surrounding spaces. If nothing matches, or an
    ''' exception is caught, it returns Nothing.
    ''' </summary>
    Private Function getControlFromName(ByVal _control As Control, ByVal _controlName As String) As Control
        Try : For Each childControl As Control In _control.Controls
                If childControl.Name.ToUpper.Trim = _controlName.ToUpper.Trim Then
                    Return childControl
                End If
            Next
        Catch ex As Exception
        End Try
    End Function

End Class
