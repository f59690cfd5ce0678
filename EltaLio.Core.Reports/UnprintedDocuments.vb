Imports EltaLio.Core.Controls
Imports System.ComponentModel
Imports EltaLio.Core.Library
Partial Public Class UnprintedDocuments

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This report takes no parameters; the designer also hides the search button.
        Me.HasParameters = False

    End Sub

    ''' <summary>
    ''' Empty override, so this report draws nothing itself.
    ''' </summary>
    Public Overrides Sub RenderReport(ByVal e As ReportPageEventArgs)
    End Sub

    Public Overrides Sub FillParameters()

    End Sub

End Class
