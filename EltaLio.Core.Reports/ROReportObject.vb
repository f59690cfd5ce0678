' Base for report objects: RenderReport draws nothing and CreatePreview returns Nothing unless
' overridden.
Imports EltaLio.Core.Controls

Public MustInherit Class ROReportObject
    Inherits Library.ROBusinessObject
    Public Overridable Sub RenderReport(ByVal e As ReportPageEventArgs)
    End Sub

    Public Overridable Function CreatePreview(ByVal GetPreviousData As Boolean) As ParameterPanel
    End Function

End Class
