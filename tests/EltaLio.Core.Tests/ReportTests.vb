Imports System.Text.RegularExpressions
Imports EltaLio.Core.Reports
Imports Dest = EltaLio.Core.Interface.IEltaLio.PrintDestinations

''' <summary>
''' The reports through VBExtender, on the preview window and the CUPS PDF printer (default
''' printer; its PDFs land in /var/spool/cups-pdf/user, read back with pdftotext).
''' </summary>
Public Class ReportTests

  ''' <summary>
  ''' The answer is queued before the call because Ui.Run blocks until PrintPurchaseOrderForm
  ''' returns, and the preview only closes when the answer clicks Close. Print sends the form to the
  ''' default printer, whose PDF Printed then reads back.
  ''' </summary>
  <Fact>
  Public Sub PurchaseOrderFormPreviewsAndPrintsThePO()
    Dim h As IEltaLio = Db.Host()
    Dim shown As Boolean
    Ui.When(Of frmPreview)(Sub(f)
                             shown = TypeOf f.Document Is PurchaseOrderForm
                             Click(f, "Print")
                             Click(f, "Close")
                           End Sub)
    ' The vendor name is the marker that picks this test's PDF out of any others that land in the
    ' spool folder while it waits.
    Dim text As String = Printed(Sub() h.PrintPurchaseOrderForm(2, 5, Dest.Screen), "Valley Toyota Parts")
    Assert.True(shown)
    For Each s As String In {"Purchase Order", "Number:", "1000", "Attn: Dana Lee", "15 Valley Road", "WO: 1002 Garcia, Maria",
                             "Vehicle: 2019 Toyota Camry", "VIN: 4T1B11HK5KU000002", "Pat Parker", "Deliver to the back door.",
                             "Trunk emblem on back order.", "20% Parts Discount Level", "Please quote our PO number", "Page 1"}
      Assert.Contains(s, text)
    Next
    ' " +" matches the runs of spaces that pdftotext -layout puts between columns, and \D? allows
    ' an optional single currency sign before the amount, so the check does not depend on how the
    ' culture formats money.
    Assert.Matches("1 +Rear Bumper Cover +52159-06968 +1\.00 +\D?310\.00", text)
    Assert.Matches("3 +Trunk Emblem +75441-06050 +1\.00 +\D?45\.00 +Expected next", text)
    ' pdftotext ends every page with a form feed, so Split gives one more piece than there are
    ' pages; one feed means the order fit on one page.
    Assert.Equal(1, text.Split(ChrW(12)).Length - 1)
    ' An unknown PO prints nothing and opens no window.
    Ui.Run(Sub() h.PrintPurchaseOrderForm(2, 99, Dest.Screen), 20)
  End Sub

  <Fact>
  Public Sub ALongReportPagesAndThePreviewToolbarWorks()
    Dim h As IEltaLio = Db.Host()
    For i As Integer = 4 To 45
      Db.Scalar("INSERT INTO POLines (POIndexNo, WOID, LineNumber, Description, PartNumber, Type, GLCode, QtyOrdered, LineNotes, IsBackOrdered) " &
                "VALUES (5, 2, @p0, @p1, @p2, 'OEM', 'PA', 2, '', 0)", i, "Extra Part " & i, "XP-" & i)
    Next
    Ui.When(Of frmPreview)(Sub(f)
                             f.Refresh()
                             Click(f, "Next")
                             ' StartPage is zero-based: Next moves the view from page 0 to page 1,
                             ' and Previous moves it back.
                             Assert.Equal(1, f.preview.StartPage)
                             Click(f, "Previous")
                             Assert.Equal(0, f.preview.StartPage)
                             Click(f, "Actual Size")
                             ' Actual Size turns AutoZoom off and sets a 1.0 zoom on a single-page
                             ' grid; Multi-Page and Single Page switch AutoZoom back on and change
                             ' only the grid.
                             Assert.Equal({False, 1.0, 1, 1}, {f.preview.AutoZoom, f.preview.Zoom, f.preview.Columns, f.preview.Rows})
                             Click(f, "Multi-Page")
                             Assert.Equal({True, 2, 2}, {f.preview.AutoZoom, f.preview.Columns, f.preview.Rows})
                             Click(f, "Single Page")
                             Assert.Equal({True, 1, 1}, {f.preview.AutoZoom, f.preview.Columns, f.preview.Rows})
                             Click(f, "Print")
                             ' Page Setup shows the print dialog (on Mono it leaves the paper at A4 afterwards, so it comes last).
                             Ui.Answer("Print", DialogResult.Cancel)
                             Click(f, "Page Setup")
                             Click(f, "Close")
                           End Sub)
    Dim pages() As String = Printed(Sub() h.PrintPurchaseOrderForm(2, 5, Dest.Screen), "Extra Part 45").Split(ChrW(12))
    ' Three pieces are the two pages plus the empty piece after the last form feed.
    Assert.Equal(3, pages.Length)
    ' The report header on page 1 only, the column captions on both, the footer below the last line of each page.
    Assert.Matches("(?s)Attn: Dana Lee.*Line # +Description.*Extra Part 3\d.*Page 1\s*$", pages(0))
    Assert.Matches("(?s)^\s*Line # +Description.*Extra Part 45.*Please quote our PO number.*Page 2\s*$", pages(1))
    Assert.DoesNotContain("Attn:", pages(1))
    Assert.DoesNotContain("Extra Part 45", pages(0))
  End Sub

  <Fact>
  Public Sub PartsStatusReportPrintsEveryGroupWithCountsAndTotals()
    Dim h As IEltaLio = Db.Host()
    ' Dest.Printer goes straight to the printer with no preview window, so no answer is queued
    ' here.
    Dim text As String = Printed(Sub() h.PrintWOPartsStatusReport(2, Dest.Printer), "Workorder Parts Status")
    Assert.Matches("1002 +Garcia, Maria +2019 Toyota Camry +4T1B11HK5KU000002 +Silver +\D?980\.00", text)
    Assert.Matches("(?s)Received\s+1 +Rear Bumper Cover.*\D?310\.00\s+1 Received Parts[^\n]*\s+" &
                   "Ordered\s+2 +Tail Lamp RH.*\D?260\.00\s+1 Ordered Parts[^\n]*\s+" &
                   "Back Ordered\s+3 +Trunk Emblem.*\D?45\.00\s+1 Back Ordered Parts[^\n]*\s+" &
                   "Not Ordered\s+4 +Bumper Reinforcement.*\D?165\.00\s+1 Parts Not Ordered\s+" &
                   "Returned\s+2 +Tail Lamp RH +81551-06870 +Damaged.*\D?207\.00\s+1 Returned Parts", text)
  End Sub

  <Fact>
  Public Sub RepairWorksheetPrintsTheLinesOfOneGLCodeAndRefusesABlankCode()
    Dim h As IEltaLio = Db.Host()
    ' The supplemented total expected below, 1.80, is the 1.50 plus 0.30 of the two lines given
    ' EstEach2 here.
    Db.Scalar("UPDATE LineItems SET EstEach2 = 40 WHERE WOID = 2 AND LineNumber IN (1, 2)")
    Dim text As String = Printed(Sub() h.PrintRepairWorksheetByTechForm(2, "LB", Dest.Printer), "Repair Worksheet for Tom Baker")
    Assert.Contains("(LB)", text)
    Assert.Matches("1 +Replace +Rear Bumper Cover +52159-06968 +OEM +LB +1\.50", text)
    Assert.Matches("2 +Replace +Tail Lamp RH +81551-06870 +OEM +LB +0\.30", text)
    Assert.DoesNotContain("Bumper Reinforcement", text)
    Assert.Matches("\* Supplemented Lines +1\.80", text)
    Assert.Contains("Rear bumper and right tail lamp.", text)
    ' Ui.Run rethrows a failure as a new Exception that keeps the message and holds the original
    ' as InnerException, so the type is checked on the inner exception and the text on the outer
    ' one.
    Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() Ui.Run(Sub() h.PrintRepairWorksheetByTechForm(2, " ", Dest.Printer)))
    Assert.IsType(Of NotSupportedException)(ex.InnerException)
    Assert.Equal("GL Code supplied cannot be printed", ex.Message)
  End Sub

  <Fact>
  Public Sub EditPOPrintPOOpensThePreview()
    Dim h As IEltaLio = Db.Host()
    Dim shown As Boolean
    Ui.When(Of EditPO)(Sub(f)
                         ' The preview answer is queued inside the EditPO answer, before Print PO
                         ' is clicked, so it is waiting when the preview opens. Cancel then closes
                         ' EditPO, which lets ShowPurchaseOrder return.
                         Ui.When(Of frmPreview)(Sub(p)
                                                  shown = TypeOf p.Document Is PurchaseOrderForm
                                                  Click(p, "Close")
                                                End Sub)
                         f.btnPrintPO.PerformClick()
                         f.btnCancel.PerformClick()
                       End Sub)
    Ui.Run(Sub() h.ShowPurchaseOrder(2, 5))
    Assert.True(shown)
  End Sub

  <Fact>
  Public Sub PartLabelsPrintsOneLabelForEachSelectedLine()
    Dim h As IEltaLio = Db.Host()
    Ui.When(Of PartsManagement)(Sub(f)
                                  Pick(f.gridLines, Function(o) TypeOf o Is Lineitem AndAlso {1, 4}.Contains(CInt(CType(o, Lineitem).LineNumber)))
                                  Ui.When(Of frmPreview)(Sub(p)
                                                           Click(p, "Print")
                                                           Click(p, "Close")
                                                         End Sub)
                                  ClickItem(f.ebarMain, "PartLabels")
                                  f.btnCancel.PerformClick()
                                End Sub)
    Dim text As String = Printed(Sub() h.ShowPartsManagement(2, ""), "Bumper Reinforcement")
    Assert.Equal(1, text.Split(ChrW(12)).Length - 1)
    Assert.Matches("WO: 1002 +Garcia, Maria +WO: 1002 +Garcia, Maria\s+2019 Toyota Camry +2019 Toyota Camry\s+" &
                   "Line 1 +52159-06968 +Line 4 +52171-06040\s+Rear Bumper Cover +Bumper Reinforcement\s*$", text)
  End Sub

  ''' <summary>Clicks the preview's toolbar button with this caption.</summary>
  Private Sub Click(ByVal c As Control, ByVal caption As String)
    ' Searches the control tree depth-first for ToolStrips and clicks the items whose Text equals
    ' the caption exactly.
    For Each child As Control In c.Controls
      If TypeOf child Is ToolStrip Then
        For Each b As ToolStripItem In CType(child, ToolStrip).Items
          If b.Text = caption Then b.PerformClick() : Return
        Next
      End If
      Click(child, caption)
    Next
  End Sub

  ''' <summary>
  ''' Runs act and returns the text (pages split by form feeds) of the first new PDF on the PDF
  ''' printer that holds marker; other helpers may print at the same time.
  ''' </summary>
  Friend Function Printed(ByVal act As Action, ByVal marker As String) As String
    ' Files already in the folder are skipped, so PDFs from earlier prints are never returned.
    Dim before As New HashSet(Of String)(Pdfs())
    Ui.Run(act)
    ' The folder is polled 120 times at 500 ms, so the wait lasts up to 60 seconds.
    For i As Integer = 1 To 120
      Threading.Thread.Sleep(500)
      For Each f As String In Pdfs()
        If before.Contains(f) Then Continue For
        ' -layout keeps the column spacing that the regexes depend on, and "-" sends the text to
        ' standard output.
        Dim p As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", "-layout """ & f & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Dim text As String = p.StandardOutput.ReadToEnd
        p.WaitForExit()
        ' A file that fails to convert or lacks the marker is not added to before, so it is read
        ' again on the next poll.
        If p.ExitCode = 0 AndAlso text.Contains(marker) Then Return text
      Next
    Next
    Throw New TimeoutException("no PDF with " & marker & " was printed")
  End Function

  ''' <summary>The PDFs on the PDF printer. cups-pdf makes the user's folder at the first print; before that there are none.</summary>
  Friend Shared Function Pdfs() As String()
    Dim dir As String = "/var/spool/cups-pdf/" & Environment.UserName
    ' Returns an empty array when the folder is missing, so a before set taken ahead of the first
    ' print is empty.
    Return If(IO.Directory.Exists(dir), IO.Directory.GetFiles(dir, "*.pdf"), New String() {})
  End Function

End Class
