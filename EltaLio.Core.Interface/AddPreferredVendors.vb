''' <summary>
''' A form links vendors to the vehicle makes they are preferred for, using a tree of vendors with
''' their makes beneath them and a list of makes that can still be added. The constructor fills the
''' tree from PreferredVendor. Expanding a vendor selects it and fills the list with distinct
''' Vehicle makes that are not already its children. Clicking a list item enables the add button,
''' which puts the selected makes under the vendor node, inserts PreferredVendor rows and removes
''' them from the list. Errors from these handlers are passed on to the caller.
''' </summary>
Public Class AddPreferredVendors

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it adds nodes to trvListVendors.
        LoadTreeView()
        'Add any initialization after the InitializeComponent() call

    End Sub

    Sub LoadTreeView()
        Dim tvn As TreeNode
        Dim mySingleConn As New DataAccess.Connection(False)
        ' A second connection lets the per-vendor query run while the outer reader is still open.
        Dim myNestedConn As New DataAccess.Connection(False)
        Dim rdr As CSLA.Data.SafeDataReader = Nothing
        Try
            ' Ordering by vendor name keeps each vendor's rows together, so a node is created only
            ' when the name changes.
            rdr = mySingleConn.GetReader("SELECT PreferredVendor.VehicleMake, PreferredVendor.VendorID, " & _
                          "(SELECT LastName FROM Profile WHERE Profile.ProfileNumber = PreferredVendor.VendorId) AS VendorName FROM PreferredVendor " & _
                          "ORDER BY VendorName")
            Dim vendorName As String
            With rdr
                While .Read
                    ' vendorName starts as Nothing, which StrComp treats as an empty string; e.g.
                    ' rows Acme/FORD, Acme/GM, Best/GM give two vendor nodes.
                    If StrComp(.GetString("VendorName").ToString, vendorName) <> 0 Then
                        vendorName = .GetString("VendorName").ToString
                        Dim parentNode As TreeNode = trvListVendors.Nodes.Add(.GetString("VendorName").ToString)
                        ' The vendor ID is kept in the node's Tag so cmdAddToVendor_Click can
                        ' insert rows for that vendor.
                        Dim vendorID As Integer = .GetValue("VendorID")
                        parentNode.Tag = vendorID
                        ' All makes for the vendor come from this query, so the outer reader's
                        ' later rows for the same vendor only get skipped.
                        Dim rdr2 As CSLA.Data.SafeDataReader = myNestedConn.GetReader("SELECT VehicleMake FROM PreferredVendor WHERE VendorID = " & vendorID)
                        Try
                            While rdr2.Read
                                If StrComp(.GetString("VendorName").ToString, vendorName) <> 0 Then Exit While
                                tvn = parentNode.Nodes.Add(rdr2.GetString("VehicleMake").ToString)
                                ' Image 1 marks make nodes, as opposed to vendor nodes.
                                tvn.ImageIndex = 1
                            End While
                        Finally
                            myNestedConn.CloseReader(rdr2)
                        End Try
                    End If
                End While
            End With
        Catch ex As Exception
            Throw ex
        Finally
            If rdr IsNot Nothing Then mySingleConn.CloseReader(rdr)
        End Try
    End Sub

    Private Sub trvListVendors_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles trvListVendors.BeforeExpand
        Dim tvn As TreeNode
        Dim myConn As New DataAccess.Connection(False)
        Dim TreeNodeString As String = Nothing
        Dim rdr As CSLA.Data.SafeDataReader = Nothing
        Try
            Dim CurrentNode As TreeNode = e.Node
            ' The expanded vendor becomes the selected one, which Add puts the listed makes under.
            trvListVendors.SelectedNode = CurrentNode
            For Each tvn In CurrentNode.Nodes
                ' Doubling each apostrophe keeps a make such as O'Neil a valid SQL literal inside
                ' the IN list.
                TreeNodeString &= "'" & tvn.Text.Replace("'", "''") & "', "
            Next
            ' Strips the trailing comma and space; e.g. children FORD and GM give "'FORD', 'GM', "
            ' and then "'FORD', 'GM'".
            TreeNodeString = Microsoft.VisualBasic.Left(TreeNodeString, Len(TreeNodeString) - 2)
            rdr = myConn.GetReader("SELECT DISTINCT Make FROM Vehicle WHERE LTRIM(Make)<>'' AND Make NOT IN (" & TreeNodeString & ") ORDER BY Make")
            lvwListVehicleMake.Items.Clear()
            While rdr.Read
                ' Makes are shown in upper case, which is the text later inserted and added to the
                ' tree.
                lvwListVehicleMake.Items.Add(rdr.GetString("Make").ToUpper)
            End While
            ' The button stays disabled until an item is clicked in the freshly loaded list.
            cmdAddToVendor.Enabled = False

        Catch ex As Exception
            Throw ex
        Finally
            If rdr IsNot Nothing Then myConn.CloseReader(rdr)
        End Try
    End Sub

    Private Sub lvwListVehicleMake_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwListVehicleMake.Click
        If lvwListVehicleMake.SelectedItems.Count > 0 Then
            cmdAddToVendor.Enabled = True
        End If
    End Sub

    Private Sub cmdAddToVendor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddToVendor.Click
        Dim iCounter, iIndex As Integer
        Dim myConn As New DataAccess.Connection(False)
        Dim myIndices As ListView.SelectedIndexCollection = lvwListVehicleMake.SelectedIndices
        Dim CurrentNode As TreeNode = trvListVendors.SelectedNode
        ' With a make selected, its vendor takes the makes.
        If CurrentNode.Parent IsNot Nothing Then CurrentNode = CurrentNode.Parent
        Try
            ' Each selected make becomes a child of the vendor node and gets its own
            ' PreferredVendor row.
            For Each iIndex In myIndices
                With CurrentNode
                    CurrentNode.Nodes.Add(lvwListVehicleMake.Items.Item(iIndex).Text)
                End With
                ' Values are positional: the make text first, then the vendor ID taken from the
                ' node's Tag.
                myConn.ExecuteSQL("INSERT INTO PreferredVendor VALUES ('" & lvwListVehicleMake.Items.Item(iIndex).Text.Replace("'", "''") & "', '" & CInt(CurrentNode.Tag) & "')")
            Next
            ' Each pass removes the first selected item and starts over, because removing an item
            ' shifts the indices of the items after it.
            While True
                For iCounter = 0 To lvwListVehicleMake.Items.Count - 1
                    If lvwListVehicleMake.Items.Item(iCounter).Selected Then
                        lvwListVehicleMake.Items.Remove(lvwListVehicleMake.Items.Item(iCounter))
                        Exit For
                    End If
                Next
                ' When a pass finds no selected item, the For runs to completion, leaving iCounter
                ' equal to Count and ending the loop.
                If iCounter >= lvwListVehicleMake.Items.Count Then Exit While
            End While
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub trvListVendors_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvListVendors.Click

    End Sub

End Class
