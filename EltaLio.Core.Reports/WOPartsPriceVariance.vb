' Prints a price-variance report for one work order. SetupReport gathers three kinds of rows into
' one list: received line items whose amount differs from their list price, vendor invoice lines
' that are not returned and that no line item matches by part number and description, and other
' costs that are not returned. It also sets fonts, band heights and margins. The DetailLine
' handler then draws one row per call, using a shared 1-based cursor that OnBeginPrint resets. The
' report header summarises the work order, and the report footer totals the same list by the same
' rules as the Diff column.
Option Strict On
Option Explicit On

Public Class WOPartsPriceVariance
    Inherits ReportBase

#Region " Component Designer Generated Code "

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE:  The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

    ''' <summary>
    ''' Assigns mWO before calling SetupReport, because SetupReport reads the work order's
    ''' collections to build the row list.
    ''' </summary>
    Public Sub New(ByVal WO As Library.Workorder)
        MyBase.New()
        mWO = WO

        SetupReport()
    End Sub

    Private mWO As Library.Workorder

    ' Column Definitions
    Private Const colLineNumber As Single = 0.0F
    ''' <summary>
    ''' Offsets of zero or more are measured from Area.Left, and negative ones from Area.Right, in
    ''' Area's units. For example, the part number starts 5.5 to the left of the right edge.
    ''' </summary>
    Private Const colDescription As Single = 0.5F
    Private Const colPartNumber As Single = -5.5F
    Private Const colType As Single = -4.25F
    Private Const colVendor As Single = -3.75F
    Private Const colQty As Single = -2.25F
    Private Const colVendorList As Single = -1.5F
    Private Const colLIAmount As Single = -0.75F
    ''' <summary>
    ''' The Diff column is anchored at the right edge itself, and its values are drawn right-aligned
    ''' against it.
    ''' </summary>
    Private Const colDiff As Single = 0.0F

    ' Define a dummy collection to hold mixed linetypes
    Private colLines As New Collection

    ''' <summary>
    ''' Supplies every caption and the document name as localized strings, looked up by key.
    ''' </summary>
    Private LanguageService As New Languages.LanguageService

    ''' <summary>
    ''' A 1-based cursor into colLines, because a VB Collection starts at 1. DetailLine advances it
    ''' and OnBeginPrint resets it.
    ''' </summary>
    Private index As Integer = 1

#Region " Code which needs to be customized for each report "
    ''' <summary>
    ''' Runs the base setup first, then sets the locale before any GetString call in this class.
    ''' </summary>
    Protected Overrides Sub SetupReport()
        MyBase.SetupReport()
        LanguageService.SetLocaleNow()

        For a As Integer = 0 To mWO.Lineitems.Count - 1
            ' A line item is kept only when LineAmount1 differs from List and Status is exactly
            ' "Received". For example, List 12.00 with LineAmount1 10.00 is kept; when the two are
            ' equal, it is dropped.
            If mWO.Lineitems.Item(a).LineAmount1 <> mWO.Lineitems.Item(a).List AndAlso mWO.Lineitems.Item(a).Status = "Received" Then
                colLines.Add(mWO.Lineitems.Item(a))
            End If
        Next

        For b As Integer = 0 To mWO.VendorInvoices.Count - 1
            For c As Integer = 0 To mWO.VendorInvoices(b).Lines.Count - 1
                Dim ThisVILine As Library.VILine = mWO.VendorInvoices(b).Lines(c)
                ' A vendor invoice line is added only when ContainsPartNumber finds no line item
                ' with its part number and description. This keeps parts that already appear as
                ' line items from showing twice.
                If Not mWO.Lineitems.ContainsPartNumber(ThisVILine.PartNumber, ThisVILine.Description) Then
                    If Not mWO.VendorInvoices(b).Lines(c).IsReturned Then
                        colLines.Add(mWO.VendorInvoices(b).Lines(c))
                    End If
                End If
            Next
        Next

        ' Other costs are appended last, so rows print in this order: line items, then vendor
        ' invoice lines, then other costs.
        For d As Integer = 0 To mWO.OtherCosts.Count - 1
            If Not mWO.OtherCosts(d).IsReturned Then
                colLines.Add(mWO.OtherCosts(d))
            End If
        Next

        With Me
            ' FONTS
            .DefaultFont = New System.Drawing.Font(.DefaultFont.FontFamily, 8, FontStyle.Regular, GraphicsUnit.Point)
            .GroupHeader1Font = New System.Drawing.Font(.DefaultFont.FontFamily, 8, FontStyle.Bold, GraphicsUnit.Point)
            .GroupFooter1Font = New System.Drawing.Font(.DefaultFont.FontFamily, 8, FontStyle.Bold, GraphicsUnit.Point)
            .ReportHeaderFont = New System.Drawing.Font(.DefaultFont.FontFamily, 12, FontStyle.Bold, GraphicsUnit.Point)
            .ReportFooterFont = New System.Drawing.Font(.DefaultFont.FontFamily, 8, FontStyle.Bold, GraphicsUnit.Point)
            .PageHeaderFont = New System.Drawing.Font(.DefaultFont.FontFamily, 8, FontStyle.Bold, GraphicsUnit.Point)

            ' HEIGHTS
            Dim g As Graphics = PrinterSettings.CreateMeasurementGraphics
            ' Measuring in inches makes every band height below come out in inches.
            g.PageUnit = GraphicsUnit.Inch
            ' Allows one bold line plus a 0.01 gap.
            .GroupHeader1Height = g.MeasureString("A", .GroupHeader1Font).Height + 0.01F
            .GroupHeader2Height = 0
            .GroupHeader3Height = 0

            .GroupFooter1Height = g.MeasureString("A", .DefaultFont).Height * 2
            .GroupFooter2Height = 0
            .GroupFooter3Height = 0

            ' Five 12-point lines leave room for the title, the subheader, and the two-row
            ' work-order summary drawn in the report header.
            .ReportHeaderHeight = g.MeasureString("A", .ReportHeaderFont).Height * 5
            .ReportFooterHeight = g.MeasureString("A", .ReportFooterFont).Height
            .PageFooterHeight = g.MeasureString("A", .DefaultFont).Height
            .PageHeaderHeight = g.MeasureString("A", .PageHeaderFont).Height + 0.1F
            .DetailLineHeight = g.MeasureString("A", .DefaultFont).Height
            g.Dispose()

            ' MARGINS
            .DefaultPageSettings.Margins.Left = 50
            ' PageSettings margins are in hundredths of an inch, so each side gets half an inch.
            .DefaultPageSettings.Margins.Right = 50
            .DefaultPageSettings.Margins.Top = 50
            .DefaultPageSettings.Margins.Bottom = 50

            .DocumentName = LanguageService.GetString("WOPartsPriceVariance")
        End With

    End Sub

    ''' <summary>
    ''' Draws the row at index, then sets HasMoreRecords to True so another call follows. Once index
    ''' passes the count, it sets False to end the detail band. With an empty list, the first call
    ''' ends it at once.
    ''' </summary>
    Private Sub WOPartsPriceVariance_DetailLine(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.DetailLine
        If index <= Me.colLines.Count Then
            With e.Graphics
                Dim br As System.Drawing.Brush = New System.Drawing.SolidBrush(e.ForeColor)

                Dim centerFormat As New StringFormat
                centerFormat.Alignment = StringAlignment.Far

                Dim lf As New StringFormat
                lf.Trimming = StringTrimming.EllipsisCharacter

                ' Select Case True runs the first branch whose TypeOf test matches the stored
                ' row's type.
                Select Case True
                    Case TypeOf Me.colLines(index) Is Library.Lineitem
                        Dim lnitem As Library.Lineitem = CType(Me.colLines(index), Library.Lineitem)
                        Utility.DrawLeftText(lnitem.LineNumber.ToString, Area.Left + Me.colLineNumber, Area.Top, e)
                        ' The description width is whatever remains between its start and the
                        ' part-number column. For example, with Area.Width 7.5 it gets 7.5 - 5.5 -
                        ' 0.5 = 1.5.
                        Utility.DrawLeftFittedTextE(lnitem.Description, Area.Left + Me.colDescription, Area.Top, Area.Width - Math.Abs(Me.colPartNumber) - Me.colDescription, Area.Height, e)
                        Utility.DrawLeftFittedTextC(lnitem.PartNumber, Area.Right + Me.colPartNumber, Area.Top, 0.75F, Area.Height, e)
                        Utility.DrawLeftText(lnitem.GLCode1, Area.Right + Me.colType, Area.Top, e)
                        Utility.DrawLeftFittedTextC(lnitem.VendorName, Area.Right + Me.colVendor, Area.Top, 1.0F, Area.Height, e)
                        Utility.DrawRightText(Format(lnitem.LineQty1, "0.00"), Area.Right + Me.colQty, Area.Top, e)
                        Utility.DrawRightText(Format(lnitem.List, "0.00"), Area.Right + Me.colVendorList, Area.Top, e)
                        Utility.DrawRightText(Format(lnitem.LineAmount1, "0.00"), Area.Right + Me.colLIAmount, Area.Top, e)
                        ' The variance is List minus LineAmount1. For example, 12.00 - 10.00
                        ' prints 2.00, and an amount above list prints a negative value.
                        Utility.DrawRightText(Format(lnitem.List - lnitem.LineAmount1, "0.00"), Area.Right + Me.colDiff, Area.Top, e)
                    Case TypeOf Me.colLines(index) Is Library.VILine
                        ' A vendor invoice line has no line number, so it is tagged "VI". Its
                        ' vendor name comes from the parent invoice's vendor.
                        Dim lnitem As Library.VILine = CType(Me.colLines(index), Library.VILine)
                        Utility.DrawLeftText("VI", Area.Left + Me.colLineNumber, Area.Top, e)
                        Utility.DrawLeftFittedTextE(lnitem.Description, Area.Left + Me.colDescription, Area.Top, Area.Width - Math.Abs(Me.colPartNumber) - Me.colDescription, Area.Height, e)
                        Utility.DrawLeftFittedTextC(lnitem.PartNumber, Area.Right + Me.colPartNumber, Area.Top, 0.75F, Area.Height, e)
                        Utility.DrawLeftText(lnitem.GLCode, Area.Right + Me.colType, Area.Top, e)
                        Utility.DrawLeftFittedTextC(lnitem.Parent.Vendor.CompanyName, Area.Right + Me.colVendor, Area.Top, 1.0F, Area.Height, e)

                        Utility.DrawRightText(Format(lnitem.QtyReceived, "0.00"), Area.Right + Me.colQty, Area.Top, e)
                        Utility.DrawRightText(Format(lnitem.ExtendedList, "0.00"), Area.Right + Me.colVendorList, Area.Top, e)
                        Utility.DrawRightText(Format(lnitem.LIAmount, "0.00"), Area.Right + Me.colLIAmount, Area.Top, e)

                        ' The Diff column shows ExtendedList for this row, which matches what the
                        ' report footer adds for it.
                        Utility.DrawRightText(Format(lnitem.ExtendedList, "0.00"), Area.Right + Me.colDiff, Area.Top, e)
                    Case TypeOf Me.colLines(index) Is Library.OtherCost
                        Dim lnitem As Library.OtherCost = CType(Me.colLines(index), Library.OtherCost)
                        ' Other costs are tagged "OC" and print a zero line-item amount. Their
                        ' Diff column, like the footer, uses ExtendedList.
                        Utility.DrawLeftText("OC", Area.Left + Me.colLineNumber, Area.Top, e)
                        Utility.DrawLeftFittedTextE(lnitem.Description, Area.Left + Me.colDescription, Area.Top, Area.Width - Math.Abs(Me.colPartNumber) - Me.colDescription, Area.Height, e)
                        Utility.DrawLeftFittedTextC(lnitem.PartNumber, Area.Right + Me.colPartNumber, Area.Top, 0.75F, Area.Height, e)
                        Utility.DrawLeftText(lnitem.GLCode, Area.Right + Me.colType, Area.Top, e)
                        Utility.DrawLeftFittedTextC(lnitem.VendorName, Area.Right + Me.colVendor, Area.Top, 1.0F, Area.Height, e)

                        Utility.DrawRightText(Format(lnitem.Qty, "0.00"), Area.Right + Me.colQty, Area.Top, e)
                        Utility.DrawRightText(Format(lnitem.ExtendedList, "0.00"), Area.Right + Me.colVendorList, Area.Top, e)
                        Utility.DrawRightText(Format(0, "0.00"), Area.Right + Me.colLIAmount, Area.Top, e)

                        Utility.DrawRightText(Format(lnitem.ExtendedList, "0.00"), Area.Right + Me.colDiff, Area.Top, e)
                End Select
                br.Dispose()
                centerFormat.Dispose()
                lf.Dispose()
            End With
            ' Moves the cursor only after a row is drawn, so each row prints exactly once per
            ' pass.
            index += 1
            e.HasMoreRecords = True
        Else
            e.HasMoreRecords = False
        End If
    End Sub

    ''' <summary>
    ''' Resetting index lets a repeated print or preview pass start again from the first row.
    ''' Without it, the second pass would see index past the count and draw no details.
    ''' </summary>
    Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnBeginPrint(e)
        index = 1
    End Sub

    ''' <summary>
    ''' Draws the title and subheader, then a caption row and a value row for the work order below
    ''' them.
    ''' </summary>
    Private Sub WOPartsPriceVariance_ReportHeader(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.ReportHeader
        Utility.DrawReportHeader(ReportInfo.CompanyName, DocumentName, e, Area)
        Utility.DrawReportSubHeader(LanguageService.GetString("WOPartsPriceVariance_SortedByLineNumber"), e, Area)

        Dim br As System.Drawing.Brush = New System.Drawing.SolidBrush(e.ForeColor)
        Dim linestart As Single
        Dim centerFormat As StringFormat
        Dim boldFont As New Font(e.Font.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)
        With e.Graphics
            ' Places the caption row below two default-font lines and one bold line from the top,
            ' plus a 0.05 gap.
            linestart = .MeasureString("A", e.Font).Height * 2 + .MeasureString("A", boldFont).Height + Area.Top + 0.05F
            centerFormat = New StringFormat
            ' Far alignment anchors the Total caption and value at the right edge of the area.
            centerFormat.Alignment = StringAlignment.Far

            .DrawString(LanguageService.GetString("WOPartsPriceVariance_WO"), boldFont, br, Area.Left, linestart)
            .DrawString(LanguageService.GetString("WOPartsPriceVariance_Customer"), boldFont, br, Area.Left + 0.5F, linestart)
            .DrawString(LanguageService.GetString("WOPartsPriceVariance_Vehicle"), boldFont, br, Area.Left + 3.5F, linestart)
            .DrawString(LanguageService.GetString("WOPartsPriceVariance_Total"), boldFont, br, Area.Left + Area.Width, linestart, centerFormat)

            ' Rules a line one bold-line height above the captions.
            Utility.DrawSolidLine(0.001F, linestart - .MeasureString("A", boldFont).Height, e, Area)

            linestart += .MeasureString("A", boldFont).Height
            ' Swaps the bold font for a regular one of the same size for the value row, disposing
            ' the old font after the new one is built.
            Dim oldFont As Font = boldFont
            boldFont = New Font(boldFont.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)
            oldFont.Dispose()

            .DrawString(mWO.Number.ToString, boldFont, br, Area.Left, linestart)
            .DrawString(mWO.CustomerL1, boldFont, br, Area.Left + 0.5!, linestart)
            .DrawString(mWO.Vehicle.ServiceItemDescriptionL1, boldFont, br, Area.Left + 3.5!, linestart)
            ' The grand total uses the "C" currency format of the current culture.
            .DrawString(Format(mWO.GrandTotal, "C"), boldFont, br, Area.Width + Area.Left, linestart, centerFormat)
            boldFont.Dispose()
            br.Dispose()
            centerFormat.Dispose()

        End With
    End Sub

    ''' <summary>
    ''' Uses the same column offsets and the same left and right alignments as DetailLine, so
    ''' headings line up over their values.
    ''' </summary>
    Private Sub WOPartsPriceVariance_PageHeader(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.PageHeader
        With e.Graphics
            Dim br As System.Drawing.Brush = New System.Drawing.SolidBrush(e.ForeColor)

            Dim centerFormat As New StringFormat
            centerFormat.Alignment = StringAlignment.Far

            Utility.DrawLeftText(LanguageService.GetString("WOPartsPriceVariance_Line"), Area.Left + Me.colLineNumber, Area.Top, e)
            Utility.DrawLeftText(LanguageService.GetString("WOPartsPriceVariance_Description"), Area.Left + Me.colDescription, Area.Top, e)
            Utility.DrawLeftText(LanguageService.GetString("WOPartsPriceVariance_Part#"), Area.Right + Me.colPartNumber, Area.Top, e)
            Utility.DrawLeftText(LanguageService.GetString("WOPartsPriceVariance_Code"), Area.Right + Me.colType, Area.Top, e)
            Utility.DrawLeftText(LanguageService.GetString("WOPartsPriceVariance_Vendor"), Area.Right + Me.colVendor, Area.Top, e)
            Utility.DrawRightText(LanguageService.GetString("WOPartsPriceVariance_Qty"), Area.Right + Me.colQty, Area.Top, e)
            Utility.DrawRightText(LanguageService.GetString("WOPartsPriceVariance_List"), Area.Right + Me.colVendorList, Area.Top, e)
            Utility.DrawRightText(LanguageService.GetString("WOPartsPriceVariance_LIAmt"), Area.Right + Me.colLIAmount, Area.Top, e)
            Utility.DrawRightText(LanguageService.GetString("WOPartsPriceVariance_Diff"), Area.Right + Me.colDiff, Area.Top, e)

            Utility.DrawSolidLine(0.001F, .MeasureString("A", e.Font).Height, e, Area)
            br.Dispose()
            centerFormat.Dispose()

        End With

    End Sub

    ''' <summary>
    ''' Sums the variance in Decimal, using the same per-type rules as the Diff column. For example,
    ''' a line item with List 12.00 and LineAmount1 10.00, plus an other cost with ExtendedList
    ''' 5.00, totals 7.00.
    ''' </summary>
    Private Sub WOPartsPriceVariance_ReportFooter(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.ReportFooter
        Dim TotalVariance As Decimal = 0D

        For a As Integer = 1 To colLines.Count
            Select Case True
                Case TypeOf colLines(a) Is Library.Lineitem
                    Dim lnitem As Library.Lineitem = CType(colLines(a), Library.Lineitem)
                    TotalVariance += lnitem.List - CDec(lnitem.LineAmount1)
                Case TypeOf colLines(a) Is Library.VILine
                    Dim lnitem As Library.VILine = CType(colLines(a), Library.VILine)
                    TotalVariance += CDec(lnitem.ExtendedList)
                Case TypeOf colLines(a) Is Library.OtherCost
                    Dim lnitem As Library.OtherCost = CType(colLines(a), Library.OtherCost)
                    TotalVariance += CDec(lnitem.ExtendedList)
            End Select
        Next

        ' The label and the total are joined into one string, drawn right-aligned at the right
        ' edge.
        Utility.DrawRightText(LanguageService.GetString("WOPartsPriceVariance_TotalVariance") & " " & Format(TotalVariance, "0.00"), Area.Right, Area.Top, e)

    End Sub

    ''' <summary>
    ''' Each page footer carries the report disclaimer from ReportInfo.
    ''' </summary>
    Private Sub WOPartsPriceVariance_PageFooter(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.PageFooter
        Utility.DrawReportFooter(ReportInfo.ReportDisclaimer, Me, e, Area)
    End Sub


#End Region

End Class
