Public Class ErrorsDisplay
    Inherits System.Windows.Forms.Form

    Private col As CSLA.BrokenRules.RulesCollection
 
    Public Sub New()
        MyBase.New()

        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()
    End Sub

    Public Overloads Function ShowDialog(ByVal collection As CSLA.BrokenRules.RulesCollection) As DialogResult
        BindCollection(collection)
        Return MyBase.ShowDialog()
    End Function

    Public Overloads Function ShowDialog(ByVal collection As CSLA.BrokenRules.RulesCollection, _
        ByVal owner As System.Windows.Forms.IWin32Window) As DialogResult

        BindCollection(collection)
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' The list shows each rule's Description. Rebinding replaces the previous source, so one form
    ''' instance can be shown again with another collection.
    ''' </summary>
    Private Sub BindCollection(ByVal collection As CSLA.BrokenRules.RulesCollection)
        lbErrors.DataSource = collection
        lbErrors.DisplayMember = "Description"
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult ends the modal loop without disposing the form (under Mono a bare
        ' Hide left the calling dialog unable to close).
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
