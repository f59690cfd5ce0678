''' <summary>
''' Serves as the base for the reports: SetupReport loads company information into ReportInfo for
''' derived headers and footers, and Preview shows the report modally in a frmPreview, owned by the
''' window when one is given, then disposes the form.
''' </summary>
Public Class ReportBase
    Inherits ReportDocument

    Friend ReportInfo As ROReportInformation


    Public Sub Preview(ByVal OwnerForm As Windows.Forms.IWin32Window)
        PreviewReport(OwnerForm)
    End Sub

    Public Sub Preview()
        PreviewReport(Nothing)
    End Sub

    Public Overridable Sub Email()

    End Sub

    Private Sub PreviewReport(ByVal OwnerForm As Windows.Forms.IWin32Window)
        Dim frm As New frmPreview
        frm.Document = Me
        If OwnerForm Is Nothing Then
            frm.ShowDialog()
        Else
            frm.ShowDialog(OwnerForm)
        End If
        frm.Dispose()
    End Sub

    Protected Overridable Sub SetupReport()
        ReportInfo = ROReportInformation.GetROCompanyInformation()
    End Sub

End Class
