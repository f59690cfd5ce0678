' Builds three printable lists of work-order assignments on ReportBase: every assignment of one
' work order, one employee's assignments on one work order, and one employee's assignments that
' lack a completion date across all work orders. Each constructor stores its inputs and then calls
' SetupReport, which loads company information, picks the rows, sets fonts and section heights in
' inches, and sets the margins. At print time OnBeginPrint rewinds the shared row cursor. The
' ReportHeader handler draws the titles and column headings, and DetailLine draws one row per call
' and advances the cursor until HasMoreRecords is False.
Imports System.Drawing
Imports EltaLio.Core.Library
''' <summary>
''' Prints one employee's assignments on a single work order, using rows copied from the work
''' order's assignment list into mcolLines.
''' </summary>
Public Class AssignmentsForTech
    Inherits ReportBase

#Region "Class Variables"
    Private mWO As Workorder
    Private mAssignments As AssignmentsByWOID
    Private mEmployeeID As Integer
    ''' <summary>
    ''' A VB Collection, so it is 1-based; it holds only rows whose EmployeeID matches mEmployeeID
    ''' and is filled once, in SetupReport.
    ''' </summary>
    Private mcolLines As Collection = New Collection
    ''' <summary>
    ''' 1-based position of the next row to print; DetailLine advances it and OnBeginPrint puts it
    ''' back to 1.
    ''' </summary>
    Private index As Integer = 1
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' The fields must be assigned before SetupReport runs, because its filter loop reads
    ''' mAssignments and mEmployeeID.
    ''' </summary>
    Public Sub New(ByVal assgn As AssignmentsByWOID, ByVal WO As Workorder, ByVal EmployeeID As Integer)
        MyBase.New()

        mAssignments = assgn
        mWO = WO
        mEmployeeID = EmployeeID

        SetupReport()

    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' MyBase.SetupReport must run first so ReportInfo is loaded before the header and footer
    ''' handlers read CompanyName and ReportDisclaimer.
    ''' </summary>
    Protected Overrides Sub SetupReport()
        MyBase.SetupReport()

        Dim a As Integer
        Dim g As Graphics
        Dim s As SizeF

        'Load the line collection
        With mAssignments
            ' The source list is 0-based, so the loop runs from 0 to Count - 1; with 5 assignments
            ' of which items 1 and 3 match, mcolLines ends with 2 entries at keys 1 and 2.
            For a = 0 To .Count - 1
                If .Item(a).EmployeeID = mEmployeeID Then
                    mcolLines.Add(.Item(a))
                End If
            Next
        End With

        'setup some default font styles
        With Me
            ' DefaultFont is replaced first, so every font built below takes its family.
            .DefaultFont = New Font(.DefaultFont.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)
            .GroupHeader1Font = New Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)
            .GroupFooter1Font = New Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)
            .ReportHeaderFont = New Font(.DefaultFont.FontFamily, 14, FontStyle.Bold, GraphicsUnit.Point)
            .ReportFooterFont = New Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)
            .PageHeaderFont = New Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)

            ' With PageUnit set to Inch, every MeasureString height below, and every section
            ' height set from it, is in inches, matching the inch offsets used when drawing.
            g = PrinterSettings.CreateMeasurementGraphics()
            g.PageUnit = GraphicsUnit.Inch

            'this is the height of the entire Group header area for level 1
            .GroupHeader1Height = g.MeasureString("A", .GroupHeader1Font).Height + 0.01

            ' Group levels 2 and 3 take no space; only level 1 gets a height.
            .GroupHeader2Height = 0
            .GroupHeader3Height = 0

            'this is the height of the entire Group footer area for level 1
            .GroupFooter1Height = g.MeasureString("A", .DefaultFont).Height * 2

            .GroupFooter2Height = 0
            .GroupFooter3Height = 0

            ' Three lines of the 14 point bold header font are reserved for the report header
            ' block.
            .ReportHeaderHeight = g.MeasureString("A", .ReportHeaderFont).Height * 3

            .ReportFooterHeight = g.MeasureString("A", .ReportFooterFont).Height
            .PageFooterHeight = g.MeasureString("A", .DefaultFont).Height
            .PageHeaderHeight = g.MeasureString("A", .PageHeaderFont).Height + 0.1

            'detail line in the main body of the report
            .DetailLineHeight = g.MeasureString("A", .DefaultFont).Height

            ' Printing margins are in hundredths of an inch, so 50 on each side gives half-inch
            ' margins.
            .DefaultPageSettings.Margins.Left = 50
            .DefaultPageSettings.Margins.Right = 50

            .DefaultPageSettings.Margins.Top = 50
            .DefaultPageSettings.Margins.Bottom = 50

            .DocumentName = "Workorder Assignments"

            ' The measurement Graphics exists only to size the sections and is released once all
            ' heights are set.
            g.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' The name comes from the first matching line. With no match it comes from the employee's
    ''' profile.
    ''' </summary>
    Private Sub Assignments_ReportHeader(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.ReportHeader
        Dim w As Profile
        If mcolLines.Count > 0 Then
            w = CType(mcolLines.Item(1), Assignment).GetEmployee
        Else
            w = Profile.GetProfile(mEmployeeID)
        End If
        ' The title becomes DocumentName plus the work order number, e.g. "Workorder Assignments
        ' for 1234".
        Utility.DrawReportHeader(ReportInfo.CompanyName, DocumentName & " for " & mWO.Number.ToString, e, Area)
        Utility.DrawReportSubHeader("Employee " & w.FullName, e, Area)

        Dim brush As Brush
        Dim y As Single
        Dim format As StringFormat
        Dim fnt As Font
        Dim s As SizeF
        Dim g As Graphics = e.Graphics

        brush = New SolidBrush(e.ForeColor)

        'the column header font
        fnt = New Font(e.Font.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)

        Dim y1, y2 As Single
        ' The column-heading row sits two lines of e.Font plus one bold line below Area.Top, plus
        ' 0.05 in; with lines of 0.17 in, y = Area.Top + 0.56.
        y = g.MeasureString("A", e.Font).Height * 2 'add line
        y = y + g.MeasureString("A", fnt).Height + Area.Top + 0.05

        'draw the column headers
        format = New StringFormat
        format.Alignment = StringAlignment.Far
        ' Heading x offsets are in inches from Area.Left and must match the x offsets used in
        ' DetailLine so each column lines up under its heading.
        g.DrawString("Description", fnt, brush, Area.Left, y)
        g.DrawString("Employee", fnt, brush, Area.Left + 1.5, y)
        g.DrawString("Assigned", fnt, brush, Area.Left + 3, y)
        g.DrawString("Started", fnt, brush, Area.Left + 3.75, y)
        g.DrawString("Due", fnt, brush, Area.Left + 4.5, y)
        g.DrawString("Completed", fnt, brush, Area.Left + 5.25, y)
        g.DrawString("Notes", fnt, brush, Area.Left + 6.2, y)

        y1 = 0.001
        y2 = y
        ' The second argument subtracts one bold line from y, giving the y just above the heading
        ' row.
        Utility.DrawSolidLine(y1, y2 - g.MeasureString("A", fnt).Height, e, Area)
        ' The font and brush are created on every header call, so they are disposed here rather
        ' than kept.
        fnt.Dispose()
        brush.Dispose()

        g = Nothing

    End Sub

    Private Sub Assignments_DetailLine(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.DetailLine

        ' The call after the last row finds index past Count, draws nothing and sets
        ' HasMoreRecords to False, which ends the detail rows; with no matching rows the first
        ' call does this.
        If index <= mcolLines.Count Then
            Dim a As Assignment
            Dim w As Profile
            Dim format As StringFormat
            Dim format_left As StringFormat
            Dim g As Graphics = e.Graphics

            format = New StringFormat
            format.Alignment = StringAlignment.Far
            format_left = New StringFormat
            format_left.Trimming = StringTrimming.EllipsisCharacter

            ' index is used directly because mcolLines is 1-based.
            a = mcolLines.Item(index)
            w = a.GetEmployee

            ' Each width is 0.01 in less than the gap to the next column's offset (1.49 in before
            ' 1.5, 0.74 in before 3.75), so fitted text stays inside its column.
            Utility.DrawLeftFittedTextC(a.Description, Area.Left, Area.Top, 1.49, Area.Height, e)
            Utility.DrawLeftFittedTextC(w.FullName, Area.Left + 1.5, Area.Top, 1.49, Area.Height, e)
            Utility.DrawLeftFittedTextC(a.Assigned, Area.Left + 3, Area.Top, 0.74, Area.Height, e)
            Utility.DrawLeftFittedTextC(a.Started, Area.Left + 3.75, Area.Top, 0.74, Area.Height, e)
            Utility.DrawLeftFittedTextC(a.Due, Area.Left + 4.5, Area.Top, 0.74, Area.Height, e)
            Utility.DrawLeftFittedTextC(a.Completed, Area.Left + 5.25, Area.Top, 0.74, Area.Height, e)
            ' Notes take whatever is left of the area's width after 6.2 in; with a 7.5 in wide
            ' area that is 1.3 in.
            Utility.DrawLeftFittedTextE(a.Notes, Area.Left + 6.2, Area.Top, Area.Right - 6.2 - Area.Left, Area.Height, e)

            g = Nothing
            index = index + 1
            ' HasMoreRecords stays True after every drawn row, including the last one.
            e.HasMoreRecords = True
        Else
            e.HasMoreRecords = False
        End If

    End Sub

    Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnBeginPrint(e)
        ' Without this reset, a second print or preview of the same report would start with index
        ' past Count and print no rows.
        index = 1
    End Sub

    ''' <summary>
    ''' Only the disclaimer from ReportInfo is drawn in the page footer.
    ''' </summary>
    Private Sub WOPartsPriceVariance_PageFooter(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.PageFooter
        Utility.DrawReportFooter(ReportInfo.ReportDisclaimer, Me, e, Area)
    End Sub
#End Region


End Class

''' <summary>
''' Prints every assignment of one work order, reading straight from the passed list instead of
''' copying rows into a collection.
''' </summary>
Public Class Assignments
    Inherits ReportBase

#Region "Class Variables"
    Private mWO As Workorder
    Private mAssignments As AssignmentsByWOID
    ''' <summary>
    ''' 1-based row counter even though mAssignments is 0-based; DetailLine converts it when it
    ''' reads an item.
    ''' </summary>
    Private index As Integer = 1
#End Region

#Region "Public Methods"
    Public Sub New(ByVal assgn As AssignmentsByWOID, ByVal WO As Workorder)
        MyBase.New()

        mAssignments = assgn
        mWO = WO
        SetupReport()

    End Sub
#End Region

#Region "Private Methods"
    Protected Overrides Sub SetupReport()
        MyBase.SetupReport()

        'setup some default font styles
        With Me
            .DefaultFont = New Font(.DefaultFont.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)
            .GroupHeader1Font = New Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)
            .GroupFooter1Font = New Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)
            .ReportHeaderFont = New Font(.DefaultFont.FontFamily, 14, FontStyle.Bold, GraphicsUnit.Point)
            .ReportFooterFont = New Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)
            .PageHeaderFont = New Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)

            Dim g As Graphics
            g = PrinterSettings.CreateMeasurementGraphics()
            g.PageUnit = GraphicsUnit.Inch

            'this is the height of the entire Group header area for level 1
            .GroupHeader1Height = g.MeasureString("A", .GroupHeader1Font).Height + 0.01

            .GroupHeader2Height = 0
            .GroupHeader3Height = 0

            'this is the height of the entire Group footer area for level 1
            .GroupFooter1Height = g.MeasureString("A", .DefaultFont).Height * 2

            .GroupFooter2Height = 0
            .GroupFooter3Height = 0

            .ReportHeaderHeight = g.MeasureString("A", .ReportHeaderFont).Height * 3

            .ReportFooterHeight = g.MeasureString("A", .ReportFooterFont).Height
            .PageFooterHeight = g.MeasureString("A", .DefaultFont).Height
            .PageHeaderHeight = g.MeasureString("A", .PageHeaderFont).Height + 0.1

            'detail line in the main body of the report
            .DetailLineHeight = g.MeasureString("A", .DefaultFont).Height

            .DefaultPageSettings.Margins.Left = 50
            .DefaultPageSettings.Margins.Right = 50

            .DefaultPageSettings.Margins.Top = 50
            .DefaultPageSettings.Margins.Bottom = 50

            .DocumentName = "Workorder Assignments"

            g.Dispose()
        End With
    End Sub

    Private Sub Assignments_ReportHeader(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.ReportHeader
        Utility.DrawReportHeader(ReportInfo.CompanyName, DocumentName, e, Area)
        Utility.DrawReportSubHeader("For Work Order #" & mWO.Number, e, Area)

        Dim brush As Brush
        Dim y As Single
        Dim format As StringFormat
        Dim fnt As Font
        Dim s As SizeF
        Dim g As Graphics = e.Graphics

        brush = New SolidBrush(e.ForeColor)

        'the column header font
        fnt = New Font(e.Font.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)

        Dim y1, y2 As Single
        y = g.MeasureString("A", e.Font).Height * 2 'add line
        y = y + g.MeasureString("A", fnt).Height + Area.Top + 0.05

        'draw the column headers
        format = New StringFormat
        format.Alignment = StringAlignment.Far
        g.DrawString("Description", fnt, brush, Area.Left, y)
        g.DrawString("Employee", fnt, brush, Area.Left + 1.5, y)
        g.DrawString("Assigned", fnt, brush, Area.Left + 3, y)
        g.DrawString("Started", fnt, brush, Area.Left + 3.75, y)
        g.DrawString("Due", fnt, brush, Area.Left + 4.5, y)
        g.DrawString("Completed", fnt, brush, Area.Left + 5.25, y)
        g.DrawString("Notes", fnt, brush, Area.Left + 6.2, y)

        y1 = 0.001
        y2 = y
        Utility.DrawSolidLine(y1, y2 - g.MeasureString("A", fnt).Height, e, Area)
        fnt.Dispose()
        brush.Dispose()

        g = Nothing

    End Sub

    Private Sub Assignments_DetailLine(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.DetailLine

        ' index runs from 1 to Count, so the row read below is at index - 1.
        If index <= mAssignments.Count Then
            Dim a As Assignment
            Dim w As Profile
            Dim format As StringFormat
            Dim format_left As StringFormat
            Dim g As Graphics = e.Graphics

            format = New StringFormat
            format.Alignment = StringAlignment.Far
            format_left = New StringFormat
            format_left.Trimming = StringTrimming.EllipsisCharacter

            ' For example, index 1 reads item 0 and index Count reads the last item, Count - 1.
            a = mAssignments.Item(index - 1)
            w = a.GetEmployee

            Utility.DrawLeftFittedTextC(a.Description, Area.Left, Area.Top, 1.49, Area.Height, e)
            ' The employee name is looked up through each assignment, so rows can show different
            ' employees.
            Utility.DrawLeftFittedTextC(w.FullName, Area.Left + 1.5, Area.Top, 1.49, Area.Height, e)
            Utility.DrawLeftFittedTextC(a.Assigned, Area.Left + 3, Area.Top, 0.74, Area.Height, e)
            Utility.DrawLeftFittedTextC(a.Started, Area.Left + 3.75, Area.Top, 0.74, Area.Height, e)
            Utility.DrawLeftFittedTextC(a.Due, Area.Left + 4.5, Area.Top, 0.74, Area.Height, e)
            Utility.DrawLeftFittedTextC(a.Completed, Area.Left + 5.25, Area.Top, 0.74, Area.Height, e)
            Utility.DrawLeftFittedTextE(a.Notes, Area.Left + 6.2, Area.Top, Area.Right - 6.2 - Area.Left, Area.Height, e)

            g = Nothing
            index = index + 1
            e.HasMoreRecords = True
        Else
            e.HasMoreRecords = False
        End If

    End Sub

    ''' <summary>
    ''' Rewinds the counter so each print pass starts from item 0 again.
    ''' </summary>
    Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnBeginPrint(e)
        index = 1
    End Sub

    Private Sub WOPartsPriceVariance_PageFooter(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.PageFooter
        Utility.DrawReportFooter(ReportInfo.ReportDisclaimer, Me, e, Area)
    End Sub
#End Region


End Class

''' <summary>
''' Prints one employee's assignments that have no completion date, across all work orders, with the
''' job number and vehicle shown in place of the employee column.
''' </summary>
Public Class AssignmentForTechAll
    Inherits ReportBase

#Region "Class Variables"
    Private mAssignments As AssignmentsByEmployee
    Private mEmployeeID As Integer
    Private mcolLines As Collection = New Collection
#End Region

#Region "Public Methods"
    Public Sub New(ByVal EmployeeID As Integer)
        MyBase.New()
        ' The rows are fetched by employee here, before SetupReport filters them into mcolLines.
        mAssignments = AssignmentsByEmployee.GetAssignmentsByEmployee(EmployeeID)
        mEmployeeID = EmployeeID
        SetupReport()

    End Sub
#End Region

#Region "Private Methods"
    Protected Overrides Sub SetupReport()
        MyBase.SetupReport()

        Dim a As Integer
        Dim g As Graphics
        Dim s As SizeF

        'Load the line collection
        With Me.mAssignments
            For a = 0 To .Count - 1
                ' A row is kept only when its EmployeeID equals the ID and its Completed value is
                ' not recognized as a date by IsDate; any Completed value that parses as a date
                ' drops the row.
                If .Item(a).EmployeeID = mEmployeeID AndAlso Not IsDate(.Item(a).Completed) Then
                    mcolLines.Add(.Item(a))
                End If
            Next
        End With

        'setup some default font styles
        With Me
            .DefaultFont = New Font(.DefaultFont.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)
            .GroupHeader1Font = New Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)
            .GroupFooter1Font = New Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)
            .ReportHeaderFont = New Font(.DefaultFont.FontFamily, 14, FontStyle.Bold, GraphicsUnit.Point)
            .ReportFooterFont = New Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)
            .PageHeaderFont = New Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)

            g = PrinterSettings.CreateMeasurementGraphics()
            g.PageUnit = GraphicsUnit.Inch

            'this is the height of the entire Group header area for level 1
            .GroupHeader1Height = g.MeasureString("A", .GroupHeader1Font).Height + 0.01

            .GroupHeader2Height = 0
            .GroupHeader3Height = 0

            'this is the height of the entire Group footer area for level 1
            .GroupFooter1Height = g.MeasureString("A", .DefaultFont).Height * 2

            .GroupFooter2Height = 0
            .GroupFooter3Height = 0

            .ReportHeaderHeight = g.MeasureString("A", .ReportHeaderFont).Height * 3

            .ReportFooterHeight = g.MeasureString("A", .ReportFooterFont).Height
            .PageFooterHeight = g.MeasureString("A", .DefaultFont).Height
            .PageHeaderHeight = g.MeasureString("A", .PageHeaderFont).Height + 0.1

            'detail line in the main body of the report
            .DetailLineHeight = g.MeasureString("A", .DefaultFont).Height

            .DefaultPageSettings.Margins.Left = 50
            .DefaultPageSettings.Margins.Right = 50

            .DefaultPageSettings.Margins.Top = 50
            .DefaultPageSettings.Margins.Bottom = 50

            .DocumentName = "Workorder Assignments"

            g.Dispose()
        End With
    End Sub

    Private Sub Assignments_ReportHeader(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.ReportHeader
        Dim w As Profile
        ' The name comes from the employee, so it still shows when every task is finished.
        w = Profile.GetProfile(mEmployeeID)
        Utility.DrawReportHeader(ReportInfo.CompanyName, DocumentName, e, Area)
        Utility.DrawReportSubHeader("Employee " & w.FullName, e, Area)


        Dim brush As Brush
        Dim y As Single
        Dim format As StringFormat
        Dim fnt As Font
        Dim s As SizeF
        Dim g As Graphics = e.Graphics

        brush = New SolidBrush(e.ForeColor)

        'the column header font
        fnt = New Font(e.Font.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)

        Dim y1, y2 As Single
        y = g.MeasureString("A", e.Font).Height * 2 'add line
        y = y + g.MeasureString("A", fnt).Height + Area.Top + 0.05

        'draw the column headers
        format = New StringFormat
        format.Alignment = StringAlignment.Far
        ' Job gets the first 0.5 in and Vehicle the next 1 in, taking the space the other reports
        ' give to Description, which moves to 1.5 in.
        g.DrawString("Job", fnt, brush, Area.Left, y)
        g.DrawString("Vehicle", fnt, brush, Area.Left + 0.5, y)
        g.DrawString("Description", fnt, brush, Area.Left + 1.5, y)
        g.DrawString("Assigned", fnt, brush, Area.Left + 3, y)
        g.DrawString("Started", fnt, brush, Area.Left + 3.75, y)
        g.DrawString("Due", fnt, brush, Area.Left + 4.5, y)
        g.DrawString("Completed", fnt, brush, Area.Left + 5.25, y)
        g.DrawString("Notes", fnt, brush, Area.Left + 6.2, y)

        y1 = 0.001
        y2 = y
        Utility.DrawSolidLine(y1, y2 - g.MeasureString("A", fnt).Height, e, Area)
        fnt.Dispose()
        brush.Dispose()

        g = Nothing

    End Sub

    ''' <summary>
    ''' 1-based position in mcolLines, declared here next to the handler that advances it and reset
    ''' by OnBeginPrint.
    ''' </summary>
    Private index As Integer = 1
    Private Sub Assignments_DetailLine(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.DetailLine


        If index <= mcolLines.Count Then
            Dim a As Assignment
            Dim format As StringFormat
            Dim format_left As StringFormat
            Dim wo As Workorder
            Dim WONumber As Integer
            Dim g As Graphics = e.Graphics

            format = New StringFormat
            format.Alignment = StringAlignment.Far
            format_left = New StringFormat
            format_left.Trimming = StringTrimming.EllipsisCharacter

            ' Keys in mcolLines run from 1, so index is used without adjusting.
            a = mcolLines.Item(index)
            ' The work order is fetched for each row, so its number and vehicle come from that
            ' assignment's own work order.
            wo = a.GetWorkorder

            WONumber = wo.Number
            ' The 0.49 in job column and 0.99 in vehicle column end 0.01 in before the next
            ' column's offset.
            Utility.DrawLeftFittedTextC(WONumber.ToString, Area.Left, Area.Top, 0.49, Area.Height, e)
            Utility.DrawLeftFittedTextC(wo.Vehicle.ServiceItemDescriptionL1, Area.Left + 0.5, Area.Top, 0.99, Area.Height, e)

            Utility.DrawLeftFittedTextC(a.Description, Area.Left + 1.5, Area.Top, 1.49, Area.Height, e)
            Utility.DrawLeftFittedTextC(a.Assigned, Area.Left + 3, Area.Top, 0.74, Area.Height, e)
            Utility.DrawLeftFittedTextC(a.Started, Area.Left + 3.75, Area.Top, 0.74, Area.Height, e)
            Utility.DrawLeftFittedTextC(a.Due, Area.Left + 4.5, Area.Top, 0.74, Area.Height, e)
            Utility.DrawLeftFittedTextC(a.Completed, Area.Left + 5.25, Area.Top, 0.74, Area.Height, e)
            Utility.DrawLeftFittedTextE(a.Notes, Area.Left + 6.2, Area.Top, Area.Right - 6.2 - Area.Left, Area.Height, e)

            g = Nothing
            index = index + 1
            e.HasMoreRecords = True
        Else
            e.HasMoreRecords = False
        End If
    End Sub

    Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnBeginPrint(e)
        ' Rewinds the cursor so a repeated print starts again at the first row.
        index = 1
    End Sub

    Private Sub WOPartsPriceVariance_PageFooter(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.PageFooter
        Utility.DrawReportFooter(ReportInfo.ReportDisclaimer, Me, e, Area)
    End Sub
#End Region

End Class
