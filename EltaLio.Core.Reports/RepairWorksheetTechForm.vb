' Prints a repair worksheet for one workorder, limited to the line items charged to a single GL
' code. A constructor loads the workorder and the report information for that code, then calls
' SetupReport. SetupReport collects each line item whose second or third GL code matches with a
' nonzero amount into mcolLines, totals their hours into mHours, and sizes the fonts and sections.
' The base class then raises the print events handled here: report header, page header, repeated
' detail lines and report footer, plus a page footer. The detail handler walks mcolLines with the
' shared index cursor, which OnBeginPrint resets so each print run starts at the first line.
Imports EltaLio.Core.Library
Imports EltaLio.Core.DataAccess

Public Class RepairWorksheetTechForm
       Inherits ReportBase


#Region " Private Variables "

	Private mWO As Workorder
	Private mGLCode As String = ""
	Private mRWSInfo As RWSReportInformation
	''' <summary>
	''' A VB Collection, so items are read back 1-based; it holds the matching Lineitem objects in
	''' workorder order and is filled once by SetupReport.
	''' </summary>
	Private mcolLines As New Collection
	''' <summary>
	''' Sum of the labor quantities of the collected lines, printed as the total in the report
	''' footer.
	''' </summary>
	Private mHours As Double = 0
       ''' <summary>
       ''' Positive offsets are measured from Area.Left and negative ones from Area.Right, so
       ''' colPartNumber = -4.25 puts the part number 4.25 inches left of the right edge.
       ''' </summary>
       Private Const colLineNumber As Single = 0.05 ' inches
       Private Const colOperation As Single = 0.5 ' inches
       Private Const colDescription As Single = 1.5 ' inches
       Private Const colPartNumber As Single = -4.25 ' inches
       Private Const colType As Single = -3.25 ' inches
       Private Const colLabor As Single = -2.25 ' inches
#End Region

#Region " Constructors "

	''' <summary>
	''' Delegates to the parameterless constructor, then registers with the container so the
	''' container disposes this report with itself.
	''' </summary>
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyClass.New()
		Container.Add(Me)
	End Sub

	''' <summary>
	''' Leaves mWO unset and does not call SetupReport here.
	''' </summary>
	Public Sub New()
		MyBase.New()

           'This call is required by the Windows Form Designer.
           InitializeComponent()

           'Add any initialization after the InitializeComponent() call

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

       'Required by the Windows Form Designer
       Private components As System.ComponentModel.IContainer

       'NOTE: The following procedure is required by the Windows Form Designer
       'It can be modified using the Windows Form Designer.  
       'Do not modify it using the code editor.
       <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           components = New System.ComponentModel.Container
       End Sub

       ''' <summary>
       ''' A blank or all-space GL code is rejected before any lookup; a Nothing GLCode fails at
       ''' Trim.
       ''' </summary>
       Public Sub New(ByVal WO As Workorder, ByVal GLCode As String)
           MyBase.New()
           mWO = WO
           mGLCode = GLCode
           If mGLCode.Trim.Length = 0 Then
               Throw New NotSupportedException("GL Code supplied cannot be printed")
           End If
           ' The report information is keyed by workorder ID and GL code; its TechName goes into
           ' the document name.
           mRWSInfo = RWSReportInformation.GetRWSReportInformation(mWO.WOID, GLCode)
           SetupReport()
       End Sub

       ''' <summary>
       ''' Same as the constructor above, but loads the workorder from its ID first.
       ''' </summary>
       Public Sub New(ByVal WOID As Integer, ByVal GLCode As String)
           MyBase.New()
           mWO = Workorder.GetWorkorder(WOID)
           mGLCode = GLCode
           If mGLCode.Trim.Length = 0 Then
               Throw New NotSupportedException("GL Code supplied cannot be printed")
           End If
           mRWSInfo = RWSReportInformation.GetRWSReportInformation(mWO.WOID, GLCode)
           SetupReport()
       End Sub

#End Region

	Protected Overrides Sub SetupReport()
		MyBase.SetupReport()

		Dim I As Integer

           ' find the matching line items
           For I = 0 To mWO.Lineitems.Count - 1
               ' A line qualifies through slot 2 or slot 3; a zero amount in a matching slot does
               ' not qualify it.
               If (mWO.Lineitems(I).GLCode2 = mGLCode AndAlso mWO.Lineitems(I).LineAmount2 <> 0) Or (mWO.Lineitems(I).GLCode3 = mGLCode AndAlso mWO.Lineitems(I).LineAmount3 <> 0) Then
                   mcolLines.Add(mWO.Lineitems(I), Nothing, Nothing, Nothing)

                   ' Select Case True runs only the first true case, so slot 3 wins: if both
                   ' GLCode2 and GLCode3 equal mGLCode with LineQty2 = 2 and LineQty3 = 1.5, only
                   ' 1.5 is added. The slot 3 case is chosen on the code alone, so its quantity is
                   ' used even when that slot's amount is zero and the line was included through
                   ' slot 2.
                   Select Case True
                       Case (mWO.Lineitems(I).GLCode3 = mGLCode)
                           mHours += mWO.Lineitems(I).LineQty3
                       Case (mWO.Lineitems(I).GLCode2 = mGLCode)
                           mHours += mWO.Lineitems(I).LineQty2
                   End Select
               End If
           Next

           With Me
               .ReportHeaderFont = New Drawing.Font(.DefaultFont.FontFamily, 20, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point)
               .DefaultFont = New Drawing.Font(.DefaultFont.FontFamily, 10, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)
               .PageHeaderFont = New Drawing.Font(.DefaultFont.FontFamily, 10, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point)
               .PageFooterFont = New Drawing.Font(.DefaultFont.FontFamily, 10, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)

               ' Measuring with PageUnit set to inches makes every height below come out in
               ' inches, matching the inch column offsets.
               Dim g As Drawing.Graphics = PrinterSettings.CreateMeasurementGraphics
               g.PageUnit = Drawing.GraphicsUnit.Inch

               ' No grouping is used, so all group bands take no space.
               .GroupHeader1Height = 0
               .GroupHeader2Height = 0
               .GroupHeader3Height = 0
               .GroupFooter1Height = 0
               .GroupFooter2Height = 0
               .GroupFooter3Height = 0
               .ReportHeaderHeight = 2.5
               Dim dblInternalNotesHeight As Single = 0
               ' Length is used as a Boolean, so any nonempty notes are measured.
               If mWO.InternalNotes.Length Then
                   ' Page bounds and margins are in hundredths of an inch, hence the divide by
                   ' 100: an 850-wide page with 50 left and right margins wraps the notes at 7.5
                   ' inches.
                   dblInternalNotesHeight = g.MeasureString(mWO.InternalNotes, .ReportFooterFont, New Drawing.SizeF(CSng((.DefaultPageSettings.Bounds.Width - .DefaultPageSettings.Margins.Left - .DefaultPageSettings.Margins.Right) / 100), Single.MaxValue)).Height
               End If
               ' Three lines for the shaded total row, a blank line and the Notes heading, plus
               ' the wrapped notes; ReportFooter starts the notes at three line heights to match.
               .ReportFooterHeight = g.MeasureString("A", .ReportFooterFont).Height * 3 + dblInternalNotesHeight
               .PageFooterHeight = 0
               ' The page header holds one row of column titles and each detail row is one line of
               ' the default font.
               .PageHeaderHeight = g.MeasureString("A", .PageHeaderFont).Height
               .DetailLineHeight = g.MeasureString("A", .DefaultFont).Height
               g.Dispose()

               ' Hundredths of an inch, so half-inch margins on every side.
               .DefaultPageSettings.Margins.Left = 50
               .DefaultPageSettings.Margins.Right = 50
               .DefaultPageSettings.Margins.Top = 50
               .DefaultPageSettings.Margins.Bottom = 50

               ' Also the title that the report header prints.
               .DocumentName = "Repair Worksheet for " & mRWSInfo.TechName & " (" & mGLCode & ")"
           End With
       End Sub

	Private Sub RepairWorksheetForm_ReportHeader(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.ReportHeader
		Dim fntFont As New Drawing.Font(e.Font.FontFamily, 10, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)
		Dim fntBoldFont As New Drawing.Font(e.Font.FontFamily, 10, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point)
		Dim dblLineHeight As Single = e.Graphics.MeasureString("A", fntFont).Height
		Dim dblTotalHeight As Single = 0

		' DocumentName, built in SetupReport, becomes the printed title beside the workorder
		' number.
		Utility.DrawFormHeader(DocumentName, mWO.Number.ToString, "Number:", e, Area)
		' DrawFormSubHeader returns the height it used, so later rows are placed below it, after
		' one more blank line.
		dblTotalHeight += Utility.DrawFormSubHeader("Arrived:", mWO.Arrived, _
			"Sched Out:", mWO.ScheduledOut, _
			"Service Rep:", mWO.ServiceRep, _
			"Claim No:", mWO.ClaimNumber, ReportInfo, e, Area)
		dblTotalHeight += dblLineHeight

		' A shaded title band for three blocks: customer at the left, vehicle 2.5 inches in,
		' insurance 2.5 inches from the right.
		Utility.DrawFilledBox(0.01, Drawing.Color.Black, Drawing.Color.Silver, e, New System.Drawing.RectangleF(Area.Left, Area.Top + dblTotalHeight, Area.Width, dblLineHeight))
		Utility.DrawLeftText("Customer", fntBoldFont, Area.Left, Area.Top + dblTotalHeight, e)
		Utility.DrawLeftText("Vehicle", fntBoldFont, Area.Left + 2.5, Area.Top + dblTotalHeight, e)
		Utility.DrawLeftText("Insurance Company", fntBoldFont, Area.Right - 2.5, Area.Top + dblTotalHeight, e)

		' Each block below the band has four rows, stacked by multiples of dblLineHeight.
		dblTotalHeight += dblLineHeight
		fntFont.Dispose()
		fntFont = New Drawing.Font(e.Font.FontFamily, 10, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)
		With mWO
			' Print out the customer information
			Utility.DrawLeftFittedTextC(.CustomerL1, fntFont, Area.Left, Area.Top + dblTotalHeight, 2.5, dblLineHeight, e)
			Utility.DrawLeftFittedTextC(.CustomerL2, fntFont, Area.Left, Area.Top + dblTotalHeight + dblLineHeight, 2.5, dblLineHeight, e)
			Utility.DrawLeftFittedTextC(.CustomerL3, fntFont, Area.Left, Area.Top + dblTotalHeight + dblLineHeight * 2, 2.5, dblLineHeight, e)
			Utility.DrawLeftFittedTextC(.CustomerP1 & " " & .CustomerP2, fntFont, Area.Left, Area.Top + dblTotalHeight + dblLineHeight * 3, 2.5, dblLineHeight, e)
		End With
		With mWO.Vehicle
			' The vehicle block gets the width left between the two 2.5-inch blocks: a 7.5-inch
			' area leaves 2.5 inches.
			Utility.DrawLeftFittedTextC(.ServiceItemDescriptionL1 & " " & .Color, fntFont, Area.Left + 2.5, Area.Top + dblTotalHeight, Area.Width - 5, dblLineHeight, e)
			Utility.DrawLeftFittedTextC("Paint Code: " & .PaintCode & " Trim Code: " & .TrimCode, fntFont, Area.Left + 2.5, Area.Top + dblTotalHeight + dblLineHeight, Area.Width - 5, dblLineHeight, e)
			Utility.DrawLeftFittedTextC("VIN: " & .VIN, fntFont, Area.Left + 2.5, Area.Top + dblTotalHeight + dblLineHeight * 2, Area.Width - 5, dblLineHeight, e)
			Utility.DrawLeftFittedTextC("Plate: " & .PlateState & "-" & .PlateNumber, fntFont, Area.Left + 2.5, Area.Top + dblTotalHeight + dblLineHeight * 3, Area.Width - 5, dblLineHeight, e)
		End With
		With mWO
			Utility.DrawLeftFittedTextC(.InsuranceL1, fntFont, Area.Right - 2.5, Area.Top + dblTotalHeight, 2.5, dblLineHeight, e)
			Utility.DrawLeftFittedTextC(.InsuranceL2, fntFont, Area.Right - 2.5, Area.Top + dblTotalHeight + dblLineHeight, 2.5, dblLineHeight, e)
			Utility.DrawLeftFittedTextC(.InsuranceL3, fntFont, Area.Right - 2.5, Area.Top + dblTotalHeight + dblLineHeight * 2, 2.5, dblLineHeight, e)
			Utility.DrawLeftFittedTextC(.InsuranceP1 & " " & .InsuranceP2, fntFont, Area.Right - 2.5, Area.Top + dblTotalHeight + dblLineHeight * 3, 2.5, dblLineHeight, e)
		End With
		fntFont.Dispose()
		fntBoldFont.Dispose()
	End Sub

       ''' <summary>
       ''' 1-based cursor into mcolLines, kept across DetailLine calls and pages.
       ''' </summary>
       Private index As Integer = 1
	''' <summary>
	''' Each call prints one collected line and sets HasMoreRecords to tell the base report whether
	''' to call again.
	''' </summary>
	Private Sub RepairWorksheetForm_DetailLine(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.DetailLine
           Dim fntBoldFont As New Drawing.Font(e.Font.FontFamily, e.Font.Size, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point)
           Dim fntDetailFont As Drawing.Font
           Dim dblLabor As Double
           Dim strStatus As String = ""

           ' With no matching lines the first call ends the details without drawing anything.
           If index > mcolLines.Count Then
               e.HasMoreRecords = False
           Else
               With CType(mcolLines.Item(index), Lineitem)
                   ' Uses the same slot precedence as SetupReport, so each row's labor is the
                   ' quantity added to mHours. Every collected line matches at least one slot, so
                   ' one case always runs. A supplement number above zero prints the row in bold
                   ' with an asterisk in the Status column.
                   Select Case True
                       Case (.GLCode3 = mGLCode)
                           If .SupNumber3 > 0 Then
                               fntDetailFont = fntBoldFont
                               strStatus = "*"
                           Else
                               fntDetailFont = e.Font
                           End If
                           dblLabor = .LineQty3
                       Case (.GLCode2 = mGLCode)
                           If .SupNumber2 > 0 Then
                               fntDetailFont = fntBoldFont
                               strStatus = "*"
                           Else
                               fntDetailFont = e.Font
                           End If
                           dblLabor = .LineQty2
                   End Select
                   Utility.DrawCenterText(strStatus, fntDetailFont, Area.Right - 0.75, Area.Top, e)
				Utility.DrawLeftText(.LineNumber.ToString, fntDetailFont, Area.Left + colLineNumber, Area.Top, e)
                   Utility.DrawLeftFittedTextC(.Operation, fntDetailFont, Area.Left + colOperation, Area.Top, 0.95, Area.Height, e)
                   ' The description runs up to the part number column: with Left 0 and Right 7.5,
                   ' the width is 7.5 - 4.25 - 1.5 - 0.05 = 1.7 inches.
                   Utility.DrawLeftFittedTextC(.Description, fntDetailFont, Area.Left + colDescription, Area.Top, Area.Right + colPartNumber - colDescription - Area.Left - colLineNumber, Area.Height, e)
                   Utility.DrawLeftFittedTextC(.PartNumber, fntDetailFont, Area.Right + colPartNumber, Area.Top, 1, Area.Height, e)
                   Utility.DrawLeftFittedTextC(.Type, fntDetailFont, Area.Right + colType, Area.Top, 1, Area.Height, e)
                   Utility.DrawLeftText(mGLCode, fntDetailFont, Area.Right + colLabor, Area.Top, e)
                   ' Right-aligned so the hours end 0.75 inch past the labor column start, the
                   ' same x used for the footer total.
                   Utility.DrawRightText(Format(dblLabor, "0.00"), fntDetailFont, Area.Right + colLabor + 0.75, Area.Top, e)
               End With

               ' The cursor advances only after the row is drawn, and HasMoreRecords stays True
               ' until a call finds the cursor past the end.
               index += 1
               e.HasMoreRecords = True
           End If
           ' fntDetailFont may refer to this font, but it is not used after this point.
           fntBoldFont.Dispose()
       End Sub

	''' <summary>
	''' Draws a shaded row with the supplement legend and total hours, a blank line, the Notes
	''' heading, then the notes in the remaining height.
	''' </summary>
	Private Sub RepairWorksheetForm_ReportFooter(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.ReportFooter
		Dim dblLineHeight As Single = e.Graphics.MeasureString("A", e.Font).Height
		Dim fntBoldFont As New Drawing.Font(e.Font.FontFamily, e.Font.Size, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point)

		Utility.DrawFilledBox(0.01, Drawing.Color.Black, Drawing.Color.Silver, e, New System.Drawing.RectangleF(Area.Left, Area.Top, Area.Width, dblLineHeight))
		Utility.DrawLeftText("* Supplemented Lines", fntBoldFont, Area.Left, Area.Top, e)
		' Same x as the detail labor figures, so the total lines up under them.
		Utility.DrawRightText(Format(mHours, "0.00"), fntBoldFont, Area.Right + colLabor + 0.75, Area.Top, e)
		Utility.DrawLeftText("Notes", fntBoldFont, Area.Left, Area.Top + dblLineHeight * 2, e)
		Utility.DrawLeftFittedTextC(mWO.InternalNotes, Area.Left, Area.Top + dblLineHeight * 3, Area.Width, Area.Height - dblLineHeight * 3, e)
	End Sub
       ''' <summary>
       ''' The titles use the same column offsets as DetailLine, so each heading sits over its
       ''' column; Status is centered where the asterisk is drawn.
       ''' </summary>
       Private Sub RepairWorksheetForm_PageHeader(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.PageHeader
           Dim dblLineHeight As Single = e.Graphics.MeasureString("A", e.Font).Height

           Utility.DrawFilledBox(0.01, Drawing.Color.Black, Drawing.Color.Silver, e, New System.Drawing.RectangleF(Area.Left, Area.Top, Area.Width, dblLineHeight))
           Utility.DrawLeftText("Line #", Area.Left + colLineNumber, Area.Top, e)
           Utility.DrawLeftText("Operation", Area.Left + colOperation, Area.Top, e)
           Utility.DrawLeftText("Description", Area.Left + colDescription, Area.Top, e)
           Utility.DrawLeftText("Part #", Area.Right + colPartNumber, Area.Top, e)
           Utility.DrawLeftText("Type", Area.Right + colType, Area.Top, e)
           Utility.DrawLeftText("Labor", Area.Right + colLabor, Area.Top, e)
           Utility.DrawCenterText("Status", Area.Right - 0.75, Area.Top, e)
       End Sub

       ''' <summary>
       ''' Resetting the cursor lets a second print run, such as printing after a preview, start
       ''' from the first line; mcolLines and mHours are built once and not recomputed.
       ''' </summary>
       Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
           MyBase.OnBeginPrint(e)
           index = 1
       End Sub

	''' <summary>
	''' Every page ends with the disclaimer from ReportInfo.
	''' </summary>
	Private Sub RepairWorksheetForm_PageFooter(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.PageFooter
		Utility.DrawReportFooter(ReportInfo.ReportDisclaimer, Me, e, Area)
	End Sub

End Class
