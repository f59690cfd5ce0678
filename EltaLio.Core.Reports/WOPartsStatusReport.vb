' Prints a parts status report for one work order, split into sections for received, ordered,
' back-ordered, not-ordered and returned parts. SetupReport sorts the work order's line items and
' return lines into one collection per section and sizes the report bands from measured font
' heights. The base report's event handlers then share the Stage field and five 1-based indexes.
' GroupHeader1 moves Stage to the next non-empty section, DetailLine draws one record of that
' section per call and advances its index, and GroupFooter1 prints the section count. OnBeginPrint
' resets Stage and every index, so each print run starts again from the first section.
Option Strict On
Option Explicit On 

Imports System.Drawing
Imports System.Drawing.Printing
Imports EltaLio.Core.Library
Imports EltaLio.Core.Languages


Public Class WOPartsStatusReport
    Inherits ReportBase

    ''' <summary>
    ''' Work order whose lines and header fields are printed. Both constructors set it before
    ''' calling SetupReport, which reads its line items and return lines.
    ''' </summary>
    Private mWorkorder As Workorder

    ''' <summary>
    ''' One VB Collection per section, so items are read with 1-based indexes. They are filled only
    ''' in SetupReport and never changed while printing; DetailLine reads them by index and the
    ''' group handlers use their counts.
    ''' </summary>
    Private mcolReceived As New Collection
    Private mcolOrdered As New Collection
    Private mcolNotOrdered As New Collection
    Private mcolBackOrdered As New Collection
    Private mcolReturned As New Collection

    ''' <summary>
    ''' Column offsets in the same units as the band heights, which SetupReport measures in inches.
    ''' Non-negative offsets are added to Area.Left and negative ones to the right edge. For
    ''' example, with Area.Left 0.5 and width 7.5, part numbers start at 8.0 - 5.25 = 2.75.
    ''' colAmount is 0 from the right edge and, being right-aligned, ends flush with it.
    ''' </summary>
    Private Const colLineNumber As Single = 0.0!
    Private Const colDescription As Single = 0.5!
    Private Const colPartNumber As Single = -5.25!
    Private Const colType As Single = -4.25!
    Private Const colPONumber As Single = -3.5!
    Private Const colInvoiceNumber As Single = -2.75!
    Private Const colVendor As Single = -2.0!
    Private Const colQty As Single = -0.75!
    Private Const colAmount As Single = 0.0!

    Private LanguageService As New LanguageService

    ''' <summary>
    ''' Current section while printing. Each index holds the 1-based position of the next record to
    ''' draw in its collection.
    ''' </summary>
    Private Stage As Stages = Stages.None
    Private mRcvIndex As Integer = 1
    Private mOrdIndex As Integer = 1
    Private mNotOrdIndex As Integer = 1
    Private mBackOrdIndex As Integer = 1
    Private mRtnIndex As Integer = 1

    ''' <summary>
    ''' Sections are printed in this numeric order, because GetNextStage steps from each value to
    ''' the next one up.
    ''' </summary>
    Private Enum Stages
        None = 0
        Received = 1
        Ordered = 2
        BackOrdered = 3
        NotOrdered = 4
        Returned = 5
        Done = 6
    End Enum


    ''' <summary>
    ''' Loads the work order by ID, then sets up the report from it.
    ''' </summary>
    Public Sub New(ByVal WOID As Integer)
        MyBase.New()
        mWorkorder = Workorder.GetWorkorder(WOID)
        Me.SetupReport()
    End Sub

    ''' <summary>
    ''' Uses a work order the caller has already loaded.
    ''' </summary>
    Public Sub New(ByVal Workorder As Workorder)
        MyBase.New()
        mWorkorder = Workorder
        Me.SetupReport()
    End Sub


    ''' <summary>
    ''' Sorts the work order's lines into section collections, then sets fonts, band heights,
    ''' margins and the document name. It must run after mWorkorder is set.
    ''' </summary>
    Protected Overloads Overrides Sub SetupReport()
        MyBase.SetupReport()

        ' The locale is set before any text is looked up or any value is formatted, so strings and
        ' currency in the report follow it.
        LanguageService.SetLocaleNow()

        ' A line item is filed by its Status text. An empty status counts as not ordered, but only
        ' when LineQty1 is nonzero, so zero-quantity lines are left out. A status that matches
        ' none of the cases puts the line in no section.
        For x As Integer = 0 To (mWorkorder.Lineitems.Count - 1)
            With mWorkorder.Lineitems.Item(x)
                Select Case .Status
                    Case "Received"
                        mcolReceived.Add(mWorkorder.Lineitems.Item(x))
                    Case "Ordered"
                        mcolOrdered.Add(mWorkorder.Lineitems.Item(x))
                    Case "" 'Not Ordered
                        If mWorkorder.Lineitems.Item(x).LineQty1 <> 0 Then _
                        mcolNotOrdered.Add(mWorkorder.Lineitems.Item(x))
                    Case "Back Ordered"
                        mcolBackOrdered.Add(mWorkorder.Lineitems.Item(x))
                End Select
            End With
        Next

        ' Every return line goes to the Returned section, whatever its content.
        For x As Integer = 0 To (mWorkorder.ReturnLines.Count - 1)
            mcolReturned.Add(mWorkorder.ReturnLines(x))
        Next

        ' The group and page headers use the bold 10-point form of the default family, and the
        ' report header uses 14-point bold.
        Me.DefaultFont = New Font(Me.DefaultFont.FontFamily, 10.0!, FontStyle.Regular, GraphicsUnit.Point)
        Me.GroupHeader1Font = New Font(Me.DefaultFont.FontFamily, 10.0!, FontStyle.Bold, GraphicsUnit.Point)
        Me.GroupFooter1Font = New Font(Me.DefaultFont.FontFamily, 10.0!, FontStyle.Bold, GraphicsUnit.Point)

        Me.ReportHeaderFont = New Font(Me.DefaultFont.FontFamily, 14.0!, FontStyle.Bold, GraphicsUnit.Point)
        Me.PageHeaderFont = New Font(Me.DefaultFont.FontFamily, 10.0!, FontStyle.Bold, GraphicsUnit.Point)

        ' The measurement graphics is switched to inches, so every height below is in inches. It
        ' is disposed once the measuring is done.
        Dim g As Graphics = PrinterSettings.CreateMeasurementGraphics()
        g.PageUnit = GraphicsUnit.Inch

        ' The group header is one bold line plus 0.01. The group footer is two default lines, the
        ' report header five 14-point lines, and a detail line one default line.
        Me.GroupHeader1Height = g.MeasureString("A", Me.GroupHeader1Font).Height + 0.01F

        ' Only group level 1 has handlers in this report, so levels 2 and 3 and the report footer
        ' get zero height.
        Me.GroupHeader2Height = 0.0!
        Me.GroupHeader3Height = 0.0!

        Me.GroupFooter1Height = g.MeasureString("A", Me.DefaultFont).Height * 2.0!

        Me.GroupFooter2Height = 0.0!
        Me.GroupFooter3Height = 0.0!

        Me.ReportHeaderHeight = g.MeasureString("A", Me.ReportHeaderFont).Height * 5.0!
        Me.ReportFooterHeight = 0.0!

        Me.PageFooterHeight = g.MeasureString("A", Me.DefaultFont).Height
        Me.PageHeaderHeight = g.MeasureString("A", Me.PageHeaderFont).Height + 0.1F

        Me.DetailLineHeight = g.MeasureString("A", Me.DefaultFont).Height
        g.Dispose()

        ' PageSettings margins are in hundredths of an inch, so each margin is half an inch.
        Me.DefaultPageSettings.Margins.Left = 50
        Me.DefaultPageSettings.Margins.Right = 50
        Me.DefaultPageSettings.Margins.Top = 50
        Me.DefaultPageSettings.Margins.Bottom = 50

        Me.DocumentName = LanguageService.GetString("WOPartsStatusReport")

    End Sub


    ''' <summary>
    ''' Returns the section after the current Stage. Done, and any value without its own case, maps
    ''' to Done, so repeated calls stay at Done and the header loop always ends.
    ''' </summary>
    Private Function GetNextStage() As Stages
        Select Case Stage
            Case Stages.None
                Return Stages.Received
            Case Stages.Received
                Return Stages.Ordered
            Case Stages.Ordered
                Return Stages.BackOrdered
            Case Stages.BackOrdered
                Return Stages.NotOrdered
            Case Stages.NotOrdered
                Return Stages.Returned
            Case Else
                Return Stages.Done
        End Select
    End Function


    ''' <summary>
    ''' Draws one line item across all columns at Area.Top, using the Utility text helpers.
    ''' </summary>
    Private Sub DrawLineItem(ByVal Line As Lineitem, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)
        With e.Graphics
            Dim LinePen As Brush = New SolidBrush(e.ForeColor)

            Dim ColFormatR As New StringFormat
            ColFormatR.Alignment = StringAlignment.Far
            Dim ColFormatC As New StringFormat
            ColFormatC.Trimming = StringTrimming.EllipsisCharacter

            Utility.DrawLeftText(Line.LineNumber.ToString(), Area.Left + colLineNumber, Area.Top, e)

            ' The description fills the gap between its offset and the part-number column. With
            ' width 7.5 it is 7.5 - 5.25 - 0.5 = 1.75 wide, so it ends at Area.Right - 5.25, where
            ' the part number starts.
            Utility.DrawLeftFittedTextE(Line.Description, Area.Left + colDescription, Area.Top, Area.Width - Math.Abs(colPartNumber) - Math.Abs(colDescription), Area.Height, e)

            ' Part number, type and vendor are fitted into fixed widths of 1.0, 0.75 and 0.8.
            Utility.DrawLeftFittedTextC(Line.PartNumber, Area.Right + colPartNumber, Area.Top, 1.0!, Area.Height, e)
            Utility.DrawLeftFittedTextC(Line.Type, Area.Right + colType, Area.Top, 0.75!, Area.Height, e)

            Utility.DrawLeftText(Line.PONumber, Area.Left + Area.Width + colPONumber, Area.Top, e)

            Utility.DrawLeftText(Line.InvoiceNumber, Area.Left + Area.Width + colInvoiceNumber, Area.Top, e)

            Utility.DrawLeftFittedTextC(Line.VendorName, Area.Right + colVendor, Area.Top, 0.8!, Area.Height, e)

            ' Quantity is drawn with two decimals and amount as currency for the current culture.
            ' Both are right-aligned so they end at their column offsets.
            Utility.DrawRightText(Format(Line.LineQty1, "0.00"), Area.Left + Area.Width + colQty, Area.Top, e)
            Utility.DrawRightText(Format(Line.LineAmount1, "C"), Area.Left + Area.Width + colAmount, Area.Top, e)

            LinePen.Dispose()
            ColFormatR.Dispose()
            ColFormatC.Dispose()

        End With
    End Sub

    ''' <summary>
    ''' Draws one return line in the same columns as DrawLineItem. Most fields are drawn with
    ''' DrawString directly, and only the vendor goes through a Utility helper. The description is
    ''' drawn in a rectangle with ellipsis trimming, so long text is cut to the column.
    ''' </summary>
    Private Sub DrawReturnLine(ByVal ReturnLine As ReturnLine, ByVal e As ReportPageEventArgs, ByVal area As RectangleF)
        With e.Graphics
            Dim LinePen As Brush = New SolidBrush(e.ForeColor)

            Dim ColFormatR As New StringFormat
            ColFormatR.Alignment = StringAlignment.Far
            Dim ColFormatC As New StringFormat
            ColFormatC.Trimming = StringTrimming.EllipsisCharacter

            .DrawString(ReturnLine.LineNumber.ToString(), e.Font, LinePen, area.Left + colLineNumber, area.Top)

            .DrawString(ReturnLine.Description, e.Font, LinePen, New RectangleF(area.Left + colDescription, area.Top, area.Width - Math.Abs(colPartNumber) - Math.Abs(colDescription), area.Height), ColFormatC)

            .DrawString(ReturnLine.PartNumber, e.Font, LinePen, area.Left + area.Width + colPartNumber, area.Top)
            ' The PO column is left blank for return lines.
            .DrawString("", e.Font, LinePen, area.Left + area.Width + colPONumber, area.Top)
            .DrawString(ReturnLine.Type, e.Font, LinePen, area.Right + colType, area.Top)

            .DrawString(ReturnLine.InvoiceNumber, e.Font, LinePen, area.Left + area.Width + colInvoiceNumber, area.Top)

            ' The -2.0 offset equals colVendor, so the vendor lines up with its header.
            Utility.DrawLeftFittedTextC(ReturnLine.VendorName, area.Right + -2.0F, area.Top, 0.8!, area.Height, e)

            ' ColFormatR right-aligns quantity and cost so they end at their column offsets, as in
            ' DrawLineItem.
            .DrawString(Format(ReturnLine.Qty, "0.00"), e.Font, LinePen, area.Left + area.Width + colQty, area.Top, ColFormatR)
            .DrawString(Format(ReturnLine.Cost, "C"), e.Font, LinePen, area.Left + area.Width + colAmount, area.Top, ColFormatR)
            LinePen.Dispose()
            ColFormatR.Dispose()
            ColFormatC.Dispose()
        End With
    End Sub


    ''' <summary>
    ''' Every page footer shows the report disclaimer.
    ''' </summary>
    Private Sub WOPartsStatus_PageFooter(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles MyBase.PageFooter
        Call Utility.DrawReportFooter(ReportInfo.ReportDisclaimer, Me, e, Area)
    End Sub

    ''' <summary>
    ''' Draws column titles at the same offsets as the detail lines, so titles sit over their data.
    ''' Qty and Amount are right-aligned like their values, and a solid line is drawn under the
    ''' titles.
    ''' </summary>
    Private Sub WOPartsStatus_PageHeader(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles MyBase.PageHeader
        With e.Graphics
            Dim LinePen As Brush = New SolidBrush(e.ForeColor)

            Dim ColFormatR As New StringFormat
            ColFormatR.Alignment = StringAlignment.Far

            .DrawString(LanguageService.GetString("WOPartsStatusReport_Line"), e.Font, LinePen, Area.Left + colLineNumber, Area.Top)
            .DrawString(LanguageService.GetString("WOPartsStatusReport_Description"), e.Font, LinePen, Area.Left + colDescription, Area.Top)
            .DrawString(LanguageService.GetString("WOPartsStatusReport_Part#"), e.Font, LinePen, Area.Left + Area.Width + colPartNumber, Area.Top)
            .DrawString(LanguageService.GetString("WOPartsStatusReport_Type"), e.Font, LinePen, Area.Right + colType, Area.Top)
            .DrawString(LanguageService.GetString("WOPartsStatusReport_PO#"), e.Font, LinePen, Area.Left + Area.Width + colPONumber, Area.Top)

            .DrawString(LanguageService.GetString("WOPartsStatusReport_Inv#"), e.Font, LinePen, Area.Left + Area.Width + colInvoiceNumber, Area.Top)

            .DrawString(LanguageService.GetString("WOPartsStatusReport_Vendor"), e.Font, LinePen, Area.Right + colVendor, Area.Top)

            .DrawString(LanguageService.GetString("WOPartsStatusReport_Qty"), e.Font, LinePen, Area.Left + Area.Width + colQty, Area.Top, ColFormatR)
            .DrawString(LanguageService.GetString("WOPartsStatusReport_Amount"), e.Font, LinePen, Area.Left + Area.Width + colAmount, Area.Top, ColFormatR)

            Utility.DrawSolidLine(0.001!, .MeasureString("A", e.Font).Height, e, Area)
            LinePen.Dispose()
            ColFormatR.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Draws the company name, the report title and a sort-order subheading. Below them go a row of
    ''' work-order labels, then a row with the work order's values and its grand total.
    ''' </summary>
    Private Sub WOPartsStatus_ReportHeader(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF) Handles MyBase.ReportHeader
        Call Utility.DrawReportHeader(ReportInfo.CompanyName, Me.DocumentName, e, Area)
        Call Utility.DrawReportSubHeader(LanguageService.GetString("WOPartsStatusReport_SortedByLineNumber"), e, Area)

        With e.Graphics
            Dim LinePen As Brush = New SolidBrush(e.ForeColor)

            Dim HeaderFont As New Font(e.Font.FontFamily, 10.0!, FontStyle.Bold, GraphicsUnit.Point)

            ' Leaves room for two default-font lines and one header-font line below Area.Top, plus
            ' 0.05. For example, with both heights 0.17 and Area.Top 0.5, the labels start at 0.17
            ' * 2 + 0.17 + 0.5 + 0.05 = 1.06.
            Dim SubHeading1Top As Single = .MeasureString("A", e.Font).Height * 2.0! + .MeasureString("A", HeaderFont).Height + Area.Top + 0.05!

            Dim ColFormatR As New StringFormat
            ColFormatR.Alignment = StringAlignment.Far

            .DrawString(LanguageService.GetString("WOPartsStatusReport_WO"), HeaderFont, LinePen, Area.Left + 0.0!, SubHeading1Top)
            .DrawString(LanguageService.GetString("WOPartsStatusReport_Customer"), HeaderFont, LinePen, Area.Left + 0.5!, SubHeading1Top)
            .DrawString(LanguageService.GetString("WOPartsStatusReport_Vehicle"), HeaderFont, LinePen, Area.Left + 2.0!, SubHeading1Top)
            .DrawString(LanguageService.GetString("WOPartsStatusReport_VIN"), HeaderFont, LinePen, Area.Left + 4.0!, SubHeading1Top)
            .DrawString(LanguageService.GetString("WOPartsStatusReport_Color"), HeaderFont, LinePen, Area.Left + 6.0!, SubHeading1Top)
            ' The Total label is right-aligned at the right edge, the same edge where the grand
            ' total is drawn.
            .DrawString(LanguageService.GetString("WOPartsStatusReport_Total"), HeaderFont, LinePen, Area.Left + Area.Width, SubHeading1Top, ColFormatR)

            Utility.DrawSolidLine(0.001F, SubHeading1Top - .MeasureString("A", HeaderFont).Height, e, Area)

            ' The value row sits one header-font line below the labels.
            SubHeading1Top += .MeasureString("A", HeaderFont).Height

            Dim TextFont As New Font(HeaderFont.FontFamily, 10.0!, FontStyle.Regular, GraphicsUnit.Point)

            .DrawString(mWorkorder.Number.ToString(), TextFont, LinePen, Area.Left + 0.0!, SubHeading1Top)
            Utility.DrawLeftFittedTextC(mWorkorder.CustomerL1, TextFont, Area.Left + 0.5!, SubHeading1Top, 2.0!, SubHeading1Top, e)
            Utility.DrawLeftFittedTextC(mWorkorder.Vehicle.ServiceItemDescriptionL1, TextFont, Area.Left + 2.0!, SubHeading1Top, 2.0!, SubHeading1Top, e)
            Utility.DrawLeftFittedTextC(mWorkorder.Vehicle.VIN, TextFont, Area.Left + 4.0!, SubHeading1Top, 2.0!, SubHeading1Top, e)
            Utility.DrawLeftFittedTextC(mWorkorder.Vehicle.Color, TextFont, Area.Left + 6.0!, SubHeading1Top, 1.0!, SubHeading1Top, e)
            ' The grand total is currency-formatted and right-aligned at the right edge, under the
            ' Total label.
            .DrawString(Format(mWorkorder.GrandTotal, "C"), TextFont, LinePen, Area.Width + Area.Left + 0.0!, SubHeading1Top, ColFormatR)

            TextFont.Dispose()
            HeaderFont.Dispose()
            LinePen.Dispose()
            ColFormatR.Dispose()

        End With
    End Sub

    ''' <summary>
    ''' Draws at most one record per call from the current Stage's collection and advances that
    ''' section's index. HasMoreRecords is true only while that section still has an undrawn record.
    ''' None, Done and any other stage clear both flags.
    ''' </summary>
    Private Sub WOPartsStatus_DetailLine(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles MyBase.DetailLine
        With e.Graphics
            Select Case Stage
                Case Stages.Received
                    ' Example with two received items: the first call draws item 1 and moves the
                    ' index to 2, which is 2 or less, so the flag is true. The second call draws
                    ' item 2 and moves it to 3, so the flag is false. The outer Else covers an
                    ' empty or used-up section and draws nothing.
                    If mRcvIndex <= mcolReceived.Count Then
                        Me.DrawLineItem(CType(mcolReceived.Item(mRcvIndex), Lineitem), e, Area)

                        mRcvIndex += 1
                        If mRcvIndex <= mcolReceived.Count Then
                            e.HasMoreRecords = True
                        Else
                            e.HasMoreRecords = False
                        End If
                    Else
                        e.HasMoreRecords = False
                    End If

                Case Stages.Ordered
                    If mOrdIndex <= mcolOrdered.Count Then
                        Me.DrawLineItem(CType(mcolOrdered.Item(mOrdIndex), Lineitem), e, Area)

                        mOrdIndex += 1
                        If mOrdIndex <= mcolOrdered.Count Then
                            e.HasMoreRecords = True
                        Else
                            e.HasMoreRecords = False
                        End If
                    Else
                        e.HasMoreRecords = False
                    End If

                Case Stages.NotOrdered
                    If mNotOrdIndex <= mcolNotOrdered.Count Then
                        Me.DrawLineItem(CType(mcolNotOrdered.Item(mNotOrdIndex), Lineitem), e, Area)

                        mNotOrdIndex += 1
                        If mNotOrdIndex <= mcolNotOrdered.Count Then
                            e.HasMoreRecords = True
                        Else
                            e.HasMoreRecords = False
                        End If
                    Else
                        e.HasMoreRecords = False
                    End If

                Case Stages.BackOrdered
                    If mBackOrdIndex <= mcolBackOrdered.Count Then
                        Me.DrawLineItem(CType(mcolBackOrdered.Item(mBackOrdIndex), Lineitem), e, Area)

                        mBackOrdIndex += 1
                        If mBackOrdIndex <= mcolBackOrdered.Count Then
                            e.HasMoreRecords = True
                        Else
                            e.HasMoreRecords = False
                        End If
                    Else
                        e.HasMoreRecords = False
                    End If

                Case Stages.Returned
                    If mRtnIndex <= mcolReturned.Count Then
                        Me.DrawReturnLine(CType(mcolReturned.Item(mRtnIndex), ReturnLine), e, Area)

                        mRtnIndex += 1
                        If mRtnIndex <= mcolReturned.Count Then
                            e.HasMoreRecords = True
                        Else
                            e.HasMoreRecords = False
                        End If
                    Else
                        e.HasMoreRecords = False
                    End If

                Case Else
                    e.HasMoreRecords = False
                    e.HasMorePages = False
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Prints the section's record count. It then sets HasMoreRecords when any later section, in
    ''' GetNextStage order, has items. For example, after Ordered it checks BackOrdered, NotOrdered
    ''' and Returned, and after NotOrdered it checks only Returned.
    ''' </summary>
    Private Sub WOPartsStatus_GroupFooter1(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles MyBase.GroupFooter1
        With e.Graphics
            Dim LinePen As Brush = New SolidBrush(e.ForeColor)

            Dim ColFormatR As New StringFormat
            ColFormatR.Alignment = StringAlignment.Far

            Select Case Stage
                Case Stages.Received
                    .DrawString(CStr(mcolReceived.Count) & " " & LanguageService.GetString("WOPartsStatusReport_ReceivedParts"), e.Font, LinePen, Area.Left + 0.25!, Area.Top)

                    e.HasMoreRecords = (mcolOrdered.Count <> 0) OrElse (mcolBackOrdered.Count <> 0) OrElse (mcolNotOrdered.Count <> 0) OrElse (mcolReturned.Count <> 0)

                Case Stages.Ordered
                    .DrawString(CStr(mcolOrdered.Count) & " " & LanguageService.GetString("WOPartsStatusReport_OrderedParts"), e.Font, LinePen, Area.Left + 0.25!, Area.Top)

                    e.HasMoreRecords = (mcolBackOrdered.Count <> 0) OrElse (mcolNotOrdered.Count <> 0) OrElse (mcolReturned.Count <> 0)

                Case Stages.NotOrdered
                    .DrawString(CStr(mcolNotOrdered.Count) & " " & LanguageService.GetString("WOPartsStatusReport_PartsNotOrdered"), e.Font, LinePen, Area.Left + 0.25!, Area.Top)

                    e.HasMoreRecords = (mcolReturned.Count <> 0)

                Case Stages.BackOrdered
                    .DrawString(CStr(mcolBackOrdered.Count) & " " & LanguageService.GetString("WOPartsStatusReport_BackOrderedParts"), e.Font, LinePen, Area.Left + 0.25!, Area.Top)

                    e.HasMoreRecords = (mcolNotOrdered.Count <> 0) OrElse (mcolReturned.Count <> 0)

                Case Stages.Returned
                    .DrawString(CStr(mcolReturned.Count) & " " & LanguageService.GetString("WOPartsStatusReport_ReturnedParts"), e.Font, LinePen, Area.Left + 0.25!, Area.Top)

                    e.HasMoreRecords = False

                Case Else
                    e.HasMoreRecords = False

            End Select

            LinePen.Dispose()
            ColFormatR.Dispose()
        End With

    End Sub

    ''' <summary>
    ''' Advances Stage past empty sections until it finds one with items, then draws that section's
    ''' title. When Done is reached, both flags are cleared and strHeader stays empty, so nothing is
    ''' drawn. The loop always ends, because GetNextStage settles at Done.
    ''' </summary>
    Private Sub WOPartsStatus_GroupHeader1(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles MyBase.GroupHeader1
        With e.Graphics
            Dim LinePen As New Pen(e.ForeColor)
            Dim strHeader As String = ""
            Dim ItemFound As Boolean = False
            Do
                Stage = GetNextStage()

                Select Case Stage
                    Case Stages.Received
                        If mcolReceived.Count <> 0 Then
                            ItemFound = True
                            strHeader = LanguageService.GetString("WOPartsStatusReport_Received")
                        End If
                    Case Stages.Ordered
                        If mcolOrdered.Count <> 0 Then
                            ItemFound = True
                            strHeader = LanguageService.GetString("WOPartsStatusReport_Ordered")
                        End If
                    Case Stages.BackOrdered
                        If mcolBackOrdered.Count <> 0 Then
                            ItemFound = True
                            strHeader = LanguageService.GetString("WOPartsStatusReport_BackOrdered")
                        End If
                    Case Stages.NotOrdered
                        If mcolNotOrdered.Count <> 0 Then
                            ItemFound = True
                            strHeader = LanguageService.GetString("WOPartsStatusReport_NotOrdered")
                        End If
                    Case Stages.Returned
                        If mcolReturned.Count <> 0 Then
                            ItemFound = True
                            strHeader = LanguageService.GetString("WOPartsStatusReport_Returned")
                        End If
                    Case Else
                        ItemFound = True
                        e.HasMoreRecords = False
                        e.HasMorePages = False
                End Select
            Loop Until ItemFound

            ' An empty strHeader means no section was left, so no heading is drawn.
            If strHeader <> "" Then
                Using LinePenBrush As Brush = LinePen.Brush
                    .DrawString(strHeader, e.Font, LinePenBrush, Area.Left, Area.Top)
                End Using
            End If
            LinePen.Dispose()
        End With

    End Sub


    ''' <summary>
    ''' Resets the shared print state at the start of each print run. Without this, a second print
    ''' would begin with Stage at Done and exhausted indexes, and would print no sections.
    ''' </summary>
    Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnBeginPrint(e)
        Stage = Stages.None
        mRcvIndex = 1
        mOrdIndex = 1
        mNotOrdIndex = 1
        mBackOrdIndex = 1
        mRtnIndex = 1
    End Sub

End Class
