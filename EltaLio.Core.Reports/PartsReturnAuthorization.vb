' Sets up the report's components at construction by calling InitializeComponent after the base
' constructor.
Partial Public Class PartsReturnAuthorization

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub grpVendor_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpVendor.Format

    End Sub
End Class
