Imports System.Text.RegularExpressions
Imports EltaLio.Core.Reports
Imports Dest = EltaLio.Core.Interface.IEltaLio.PrintDestinations

''' <summary>
''' Issue 6: the reports through VBExtender, on the preview window and the CUPS PDF printer (default
''' printer; its PDFs land in /var/spool/cups-pdf/user, read back with pdftotext).
''' </summary>
Public Class ReportTests

  <Fact>
  Public Sub PurchaseOrderFormPreviewsAndPrintsThePO()
    Dim h As IEltaLio = Db.Host()
    Dim shown As Boolean
    Ui.When(Of frmPreview)(Sub(f)
                             shown = TypeOf f.Document Is PurchaseOrderForm
                             Click(f, "Print")
                             Click(f, "Close")
                           End Sub)
    Dim text As String = Printed(Sub() h.PrintPurchaseOrderForm(2, 5, Dest.Screen), "Valley Toyota Parts")
    Assert.True(shown)
    For Each s As String In {"Purchase Order", "Number:", "1000", "Attn: Dana Lee", "15 Valley Road", "WO: 1002 Garcia, Maria",
                             "Vehicle: 2019 Toyota Camry", "VIN: 4T1B11HK5KU000002", "Pat Parker", "Deliver to the back door.",
                             "Trunk emblem on back order.", "20% Parts Discount Level", "Please quote our PO number", "Page 1"}
      Assert.Contains(s, text)
    Next
    Assert.Matches("1 +Rear Bumper Cover +52159-06968 +1\.00 +\D?310\.00", text)
    Assert.Matches("3 +Trunk Emblem +75441-06050 +1\.00 +\D?45\.00 +Expected next", text)
    Assert.Equal(1, text.Split(ChrW(12)).Length - 1)
    ' An unknown PO prints nothing and opens no window.
    Ui.Run(Sub() h.PrintPurchaseOrderForm(2, 99, Dest.Screen), 20)
  End Sub

  <Fact>
  Public Sub ALongPurchaseOrderPagesAndThePreviewToolbarWorks()
    Dim h As IEltaLio = Db.Host()
    For i As Integer = 4 To 45
      Db.Scalar("INSERT INTO POLines (POIndexNo, WOID, LineNumber, Description, PartNumber, Type, GLCode, QtyOrdered, LineNotes, IsBackOrdered) " &
                "VALUES (5, 2, @p0, @p1, @p2, 'OEM', 'PA', 2, '', 0)", i, "Extra Part " & i, "XP-" & i)
    Next
    Dim log As New List(Of String)
    Ui.When(Function(f) Not TypeOf f Is frmPreview, Sub(f)
                                                      log.Add(f.GetType.FullName & " [" & f.Text & "]")
                                                      f.DialogResult = DialogResult.Cancel
                                                    End Sub)
    Ui.When(Of frmPreview)(Sub(f)
                             f.Refresh()
                             Click(f, "Next")
                             log.Add("next " & f.preview.StartPage)
                             Click(f, "Next")
                             log.Add("next " & f.preview.StartPage)
                             Click(f, "Previous")
                             log.Add("prev " & f.preview.StartPage)
                             Click(f, "Actual Size")
                             log.Add("actual " & f.preview.AutoZoom & f.preview.Zoom)
                             Click(f, "Multi-Page")
                             log.Add("multi " & f.preview.Columns & f.preview.Rows)
                             Click(f, "Single Page")
                             log.Add("single " & f.preview.Columns & f.preview.Rows & f.preview.AutoZoom)
                             Click(f, "Page Setup")
                             log.Add("setup done")
                             Click(f, "Print")
                             Click(f, "Close")
                             log.Add("visible " & f.Visible)
                           End Sub)
    Dim text As String = Printed(Sub() h.PrintPurchaseOrderForm(2, 5, Dest.Screen), "Extra Part 45")
    IO.File.WriteAllLines("/tmp/rep/log.txt", log.ToArray)
    IO.File.WriteAllText("/tmp/rep/long.txt", text)
    Dim pages() As String = text.Split(ChrW(12))
    Assert.Equal(3, pages.Length)
  End Sub

  ''' <summary>Clicks the preview's toolbar button with this caption.</summary>
  Private Sub Click(ByVal c As Control, ByVal caption As String)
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
    Dim dir As String = "/var/spool/cups-pdf/" & Environment.UserName
    Dim before As New HashSet(Of String)(IO.Directory.GetFiles(dir))
    Ui.Run(act)
    For i As Integer = 1 To 120
      Threading.Thread.Sleep(500)
      For Each f As String In IO.Directory.GetFiles(dir, "*.pdf")
        If before.Contains(f) Then Continue For
        Dim p As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", "-layout """ & f & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Dim text As String = p.StandardOutput.ReadToEnd
        p.WaitForExit()
        If p.ExitCode = 0 AndAlso text.Contains(marker) Then Return text
      Next
    Next
    Throw New TimeoutException("no PDF with " & marker & " was printed")
  End Function

End Class
