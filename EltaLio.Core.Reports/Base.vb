Imports System.Drawing.Printing

''' <summary>
''' The report window (written for this project from its caller UnprintedDocuments): a parameter
''' strip with a From/To date range and a Search button above a preview of what RenderReport draws.
''' FillParameters fills the parameter controls when the window loads; Search redraws the report.
''' </summary>
Public Class Base
    Inherits Form

    Friend WithEvents pnlParameters As EltaLio.Core.Controls.ParameterPanel
    Friend WithEvents dtFrom As EltaLio.Core.Controls.DateTimePicker
    Friend WithEvents dtTo As EltaLio.Core.Controls.DateTimePicker
    Friend WithEvents btnSearch As Button
    Friend WithEvents preview As PrintPreviewControl
    Private WithEvents mDocument As New PrintDocument
    Private mHasParameters As Boolean = True

    Public Sub New()
        MyBase.New()
        pnlParameters = New EltaLio.Core.Controls.ParameterPanel
        dtFrom = New EltaLio.Core.Controls.DateTimePicker
        dtTo = New EltaLio.Core.Controls.DateTimePicker
        btnSearch = New Button
        preview = New PrintPreviewControl
        dtFrom.Format = DateTimePickerFormat.Short
        dtFrom.SetBounds(330, 16, 100, 21)
        dtTo.Format = DateTimePickerFormat.Short
        dtTo.SetBounds(440, 16, 100, 21)
        btnSearch.Text = "Search"
        btnSearch.SetBounds(550, 15, 75, 23)
        pnlParameters.Controls.AddRange(New Control() {dtFrom, dtTo, btnSearch})
        pnlParameters.Dock = DockStyle.Top
        pnlParameters.Height = 48
        preview.Dock = DockStyle.Fill
        preview.AutoZoom = True
        preview.Document = mDocument
        Me.Controls.Add(preview)
        Me.Controls.Add(pnlParameters)
        Me.ClientSize = New Size(640, 480)
    End Sub

    ''' <summary>False hides the date range, for reports that take no dates.</summary>
    Public Property HasParameters As Boolean
        Get
            Return mHasParameters
        End Get
        Set(ByVal Value As Boolean)
            mHasParameters = Value
            dtFrom.Visible = Value
            dtTo.Visible = Value
        End Set
    End Property

    ''' <summary>Whether the user may close the window.</summary>
    Public Property AllowClose As Boolean

    ''' <summary>Draws one page of the report; empty here.</summary>
    Public Overridable Sub RenderReport(ByVal e As ReportPageEventArgs)
    End Sub

    ''' <summary>Fills the parameter controls; empty here.</summary>
    Public Overridable Sub FillParameters()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        FillParameters()
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If Not AllowClose AndAlso e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
        MyBase.OnFormClosing(e)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        preview.InvalidatePreview()
    End Sub

    Private Sub mDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles mDocument.PrintPage
        RenderReport(New ReportPageEventArgs(e, Me.Font, Color.Black, Color.White))
    End Sub

End Class
