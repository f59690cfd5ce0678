' Prints a purchase order as a paginated report and can also send the same data to the vendor as a
' plain-text email. The purchase-order constructor stores the order and then calls SetupReport,
' which sets fonts, margins and band heights; the report header is given extra height when a
' delivery note or notes are present. The ReportHeader handler draws the form header, the vendor,
' customer/vehicle and shop-contact columns, and any remark boxes. PageHeader draws the column
' titles. Each DetailLine call prints one POLine at the shared index field, and OnBeginPrint
' resets that index so every print run starts from the first line. Email builds a fixed-width text
' body and sends it through a Message object.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports EltaLio.Core.Library
Imports System.Web.Mail

''' <summary>
''' Report for purchase orders.
''' </summary>
Public Class PurchaseOrderForm
    Inherits EltaLio.Core.Reports.ReportBase

    ''' <summary>
    ''' Set only by the constructor that takes a purchase order, so the other two constructors leave
    ''' it Nothing.
    ''' </summary>
    Private mPO As PurchaseOrder
    ''' <summary>
    ''' Used by the ReportHeader and PageHeader handlers. SetupReport, the report footer and Email
    ''' each declare a local LanguageService that hides this field.
    ''' </summary>
    Private LanguageService As New EltaLio.Core.Languages.LanguageService

    ''' <summary>
    ''' Used for the useless Windows designer.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Runs the parameterless constructor first and then registers the report with the
        ' designer's container.
        Me.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

    End Sub

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'UserControl overrides dispose to clean up the component list.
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
        components = New System.ComponentModel.Container()
    End Sub

    ''' <summary>
    ''' Create this object in memory
    ''' </summary>
    ''' <param name="PO"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal PO As EltaLio.Core.Library.PurchaseOrder)
        'PurchaseOrder report
        MyBase.New()

        ' Must be stored before SetupReport runs, because SetupReport reads DeliveryNote and Notes
        ' from it to size the report header.
        mPO = PO

        SetupReport()
    End Sub

    ''' <summary>
    ''' Configure report
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetupReport()
        ' Base setup runs first, so the fonts, heights and margins below are assigned after it.
        MyBase.SetupReport()

        Dim LanguageService As New EltaLio.Core.Languages.LanguageService

        LanguageService.SetLocaleNow()

        With Me

            .ReportHeaderFont = New System.Drawing.Font(.DefaultFont.FontFamily, 20, FontStyle.Bold, GraphicsUnit.Point)
            ' DefaultFont is replaced here, and the page header and page footer fonts on the next
            ' lines take their family from this new font.
            .DefaultFont = New System.Drawing.Font(.DefaultFont.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)
            .PageHeaderFont = New System.Drawing.Font(.DefaultFont.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)
            .PageFooterFont = New System.Drawing.Font(.DefaultFont.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)

            'Line height for regular text
            'Measure the relative height of any text written on a page.
            Dim g As Graphics = PrinterSettings.CreateMeasurementGraphics

            ' Switching to inches makes every MeasureString height below come out in inches. That
            ' matches the band heights and the inch offsets (2.5, 5.5, 0.8 and so on) used by the
            ' drawing handlers.
            g.PageUnit = GraphicsUnit.Inch

            ' Every group band is zero height, because the report uses no grouping.
            .GroupHeader1Height = 0
            .GroupHeader2Height = 0
            .GroupHeader3Height = 0
            .GroupFooter1Height = 0
            .GroupFooter2Height = 0
            .GroupFooter3Height = 0

            ' The report header reserves four default-font lines for each note that is present.
            ' For example, with a 0.17 inch line and both notes set, h = 0.68 + 0.68 = 1.36, so
            ' the header is 2.83 + 1.36 = 4.19 inches.
            Dim h As Single = 0
            If mPO.DeliveryNote <> "" Then
                h += g.MeasureString("A", .DefaultFont).Height * 4
            End If
            If mPO.Notes <> "" Then
                h += g.MeasureString("A", .DefaultFont).Height * 4
            End If

            .ReportHeaderHeight = 2.83 + h
            .ReportFooterHeight = 1
            .PageFooterHeight = 0
            ' The detail line is one regular-font line high, so each DetailLine call has room for
            ' a single purchase-order row.
            .PageHeaderHeight = g.MeasureString("A", .PageHeaderFont).Height
            .DetailLineHeight = g.MeasureString("A", .DefaultFont).Height
            g.Dispose()

            ' Margins are in hundredths of an inch, so 50 gives half an inch on each side.
            .DefaultPageSettings.Margins.Left = 50
            .DefaultPageSettings.Margins.Right = 50
            .DefaultPageSettings.Margins.Top = 50
            .DefaultPageSettings.Margins.Bottom = 50
            .DocumentName = LanguageService.GetString("PurchaseOrderForm")

        End With
    End Sub

    ''' <summary>
    ''' Lays out the header top to bottom, keeping position as the offset below Area.Top and adding
    ''' one lineHeight for each row it fills.
    ''' </summary>
    Private Sub PurchaseOrder_ReportHeader(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.ReportHeader
        'Draw the header of the report
        Dim FontRegular As System.Drawing.Font
        Dim FontBold As System.Drawing.Font

        FontRegular = New System.Drawing.Font(e.Font.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)
        FontBold = New System.Drawing.Font(e.Font.FontFamily, 10, FontStyle.Bold, GraphicsUnit.Point)

        ' This is measured on the page's own Graphics, so it is in the same unit as Area and the
        ' position offsets.
        Dim lineHeight As Single = e.Graphics.MeasureString("A", FontRegular).Height

        'Draw the form header
        LanguageService.SetLocaleNow()
        ' The document name set in SetupReport is the title, with the purchase-order number beside
        ' it.
        Utility.DrawFormHeader(DocumentName, mPO.Number, LanguageService.GetString("PurchaseOrderForm_Number"), e, Area)
        ' DrawFormSubHeader returns the vertical offset where its block ends, and everything below
        ' is placed relative to that offset.
        Dim position As Single = 0
        'Draw the form sub header, and receive back the current Y position
        position = Utility.DrawFormSubHeader(LanguageService.GetString("PurchaseOrderForm_PODate"), mPO.Date, LanguageService.GetString("PurchaseOrderForm_DueBy"), mPO.Due, LanguageService.GetString("PurchaseOrderForm_ServiceRep"), mPO.Parent.ServiceRep, _
                                                  LanguageService.GetString("PurchaseOrderForm_PO"), mPO.Parent.PONumber, _
                                                  ReportInfo, e, Area)

        ' Leaves one blank line before the boxed heading row.
        position = position + lineHeight

        ' This one-line box frames the three column headings, which start 0, 2.5 and 5.5 inches
        ' from the left edge.
        Utility.DrawBox(0.01, Color.Black, e, New RectangleF(Area.Left, Area.Top + position, Area.Width, lineHeight))

        'Draw 3 headers
        Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_Vendor"), FontBold, Area.Left, Area.Top + position, e)
        Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_CustomerVehicle"), FontBold, Area.Left + 2.5, Area.Top + position, e)
        Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_ShopContact"), FontBold, Area.Left + 5.5, Area.Top + position, e)

        position = position + lineHeight


        FontRegular = New System.Drawing.Font(e.Font.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)

        ' The Attn line is drawn only when AttnTo is set. It shares its row with the work-order
        ' line and the top of the shop-contact block.
        If mPO.AttnTo <> "" Then
            Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_Attn") & " " & mPO.AttnTo, FontBold, Area.Left, Area.Top + position, e)
        End If

        'Customer / vehicle block
        Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_WO") & " " & mPO.Parent.Number.ToString & " " & mPO.Parent.CustomerL1, FontRegular, Area.Left + 2.5, Area.Top + position, e)
        ' The shop contact is fitted into a box four lines tall in the right column. Position
        ' moves down only one line here, so the next three rows sit beside the lower part of this
        ' block.
        Utility.DrawLeftFittedTextC(mPO.POManager, FontRegular, Area.Left + 5.5, Area.Top + position, Area.Width - 5.5, lineHeight * 4, e)
        position = position + lineHeight

        ' Vendor fields are fitted to a width of 2.9 inches in the left column.
        Utility.DrawLeftFittedTextC(mPO.Vendor.CompanyName, FontRegular, Area.Left, Area.Top + position, 2.9, lineHeight, e)
        Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_Vehicle") & " " & mPO.Parent.Vehicle.ServiceItemDescriptionL1, FontRegular, Area.Left + 2.5, Area.Top + position, e)
        position = position + lineHeight

        Utility.DrawLeftFittedTextC(mPO.Vendor.Address1Line1, FontRegular, Area.Left, Area.Top + position, 2.9, lineHeight, e)
        Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_Vin") & " " & mPO.Parent.Vehicle.VIN, FontRegular, Area.Left + 2.5, Area.Top + position, e)
        position = position + lineHeight

        Utility.DrawLeftFittedTextC(mPO.Vendor.Address1Line2, FontRegular, Area.Left, Area.Top + position, 2.9, lineHeight, e)
        Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_Color") & " " & mPO.Parent.Vehicle.ServiceItemDescriptionL3 & " CODE: " & mPO.Parent.Vehicle.PaintCode, FontRegular, Area.Left + 2.5, Area.Top + position, e)
        position = position + lineHeight

        Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_Phone") & " " & mPO.Vendor.PhonNum1 & " " & LanguageService.GetString("PurchaseOrderForm_Fax") & " " & mPO.Vendor.FaxNum, FontRegular, Area.Left, Area.Top + position, e)
        ' The delivery note gets a two-line gap and a boxed title. Its text is then fitted into a
        ' box whose height was measured by wrapping the note at the full area width.
        If mPO.DeliveryNote <> "" Then
            position = position + (lineHeight * 2)
            Dim Height As Single
            Height = e.Graphics.MeasureString(mPO.DeliveryNote, FontRegular, Area.Width).Height
            Utility.DrawBox(0.01, Color.Black, e, New RectangleF(Area.Left, Area.Top + position, Area.Width, lineHeight))

            Utility.DrawLeftText("Delivery Remarks", FontBold, Area.Left, Area.Top + position, e)
            position = position + lineHeight
            Utility.DrawLeftFittedTextE(mPO.DeliveryNote, FontRegular, Area.Left, Area.Top + position, Area.Width, Height, e)
            position = position + lineHeight
        End If
        ' The notes section follows the same pattern as the delivery note, but with a one-line gap
        ' before its title.
        If mPO.Notes <> "" Then
            position = position + lineHeight
            Dim Height As Single
            Height = e.Graphics.MeasureString(mPO.Notes, FontRegular, Area.Width).Height
            Utility.DrawBox(0.01, Color.Black, e, New RectangleF(Area.Left, Area.Top + position, Area.Width, lineHeight))
            Utility.DrawLeftText("Purchase Order Remarks", FontBold, Area.Left, Area.Top + position, e)
            position = position + lineHeight
            Utility.DrawLeftFittedTextE(mPO.Notes, FontRegular, Area.Left, Area.Top + position, Area.Width, Height, e)
            position = position + lineHeight
        End If

        ' Leaves a blank line before the discount banner.
        position = position + lineHeight

        ' The banner appears only when the vendor has a nonzero ProfitPct. On the same row, the
        ' percentage is right-aligned to end half an inch from the right edge, and the part-number
        ' reminder starts half an inch from the left.
        If mPO.Vendor.ProfitPct <> 0 Then
            Utility.DrawRightText("*** " & mPO.Vendor.ProfitPct.ToString & "% " & LanguageService.GetString("PurchaseOrderForm_PartsDiscountLevel") & " ***", FontBold, Area.Right - 0.5, Area.Top + position, e)
            Utility.DrawLeftText("*** " & LanguageService.GetString("PurchaseOrderForm_VerifyAllPartNumbersByVinAndModel") & " ***", FontBold, Area.Left + 0.5, Area.Top + position, e)
        End If
    End Sub


    ''' <summary>
    ''' This field tracks our index into the parts collection
    ''' </summary>
    ''' <remarks></remarks>
    Private index As Int32 = 0

    ''' <summary>
    ''' Prints one purchase-order line for each call. For example, with three lines, the calls at
    ''' index 0, 1 and 2 print a row and set HasMoreRecords to True. The fourth call prints nothing
    ''' and sets it to False, which ends the detail band. With no lines, the first call ends it at
    ''' once.
    ''' </summary>
    Private Sub PurchaseOrderForm_DetailLine(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.DetailLine
        Dim lineNumber As Integer
        Dim part As POLine

        If index <= mPO.Lines.Count - 1 Then
            part = mPO.Lines(index)
            lineNumber = part.LineNumber

            Utility.DrawLeftText(lineNumber.ToString, Area.Left, Area.Top, e)
            ' The description starts 0.5 inch in and is Area.Width - 4.5 wide. It therefore ends
            ' at Area.Right - 4, exactly where the part-number column begins.
            Utility.DrawLeftFittedTextE(part.Description, Area.Left + 0.5, Area.Top, Area.Width - 4.5, Area.Height, e)

            ' The part number takes 1.4 inches, from Right - 4 to Right - 2.6. The quantity and
            ' amount are right-aligned at Right - 2.3 and Right - 1.5, and the notes fill the last
            ' 1.4 inches. These positions match the column titles in PageHeader.
            Utility.DrawLeftFittedTextC(part.PartNumber, Area.Right - 4, Area.Top, 1.4, Area.Height, e)

            Utility.DrawRightText(Format(part.QtyOrdered, "0.00"), Area.Right - 2.3, Area.Top, e)
            ' The "C" format writes the amount as currency in the current culture.
            Utility.DrawRightText(Format(part.GetAmount, "C"), Area.Right - 1.5, Area.Top, e)

            Utility.DrawLeftFittedTextE(part.Notes, Area.Right - 1.4, Area.Top, 1.4, Area.Height, e)

            part = Nothing
            index = index + 1
            e.HasMoreRecords = True
        Else
            e.HasMoreRecords = False
        End If
    End Sub

    ''' <summary>
    ''' Uses an 8 pt font. The disclaimer is fitted into a 0.8 inch box, and the signature and date
    ''' line is centred just below it, inside the one-inch report footer set in SetupReport.
    ''' </summary>
    Private Sub PurchaseOrderForm_ReportFooter(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.ReportFooter
        Dim FontRegular As System.Drawing.Font

        FontRegular = New System.Drawing.Font(e.Font.FontFamily, 8, FontStyle.Regular, GraphicsUnit.Point)

        Dim LanguageService As New EltaLio.Core.Languages.LanguageService
        LanguageService.SetLocaleNow()
        Utility.DrawCenterFittedTextC(ReportInfo.PODisclaimer, FontRegular, Area.Left, Area.Top, Area.Width, 0.8, e)
        Utility.DrawCenterText(LanguageService.GetString("PurchaseOrderForm_AuthorizedOn") & " _____________________________________________ " & LanguageService.GetString("PurchaseOrderForm_Date") & " _________________", Area.Width / 2 + Area.Left, Area.Top + 0.8, e)
    End Sub

    ''' <summary>
    ''' Display the header of the parts columns
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PurchaseOrderForm_PageHeader(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.PageHeader
        ' The line height comes from the band's font (e.Font), so the title box is one line of
        ' that font high.
        Dim lineHeight As Single = e.Graphics.MeasureString("A", e.Font).Height

        'Draw the little box
        Utility.DrawBox(0.01, Color.Black, e, New RectangleF(Area.Left, Area.Top, Area.Width, lineHeight))

        'Write the New headers
        Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_LineNbr"), Area.Left, Area.Top, e)
        ' These column positions must stay the same as the ones used in the DetailLine handler, or
        ' the titles will not line up with the values.
        Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_Description"), Area.Left + 0.5, Area.Top, e)
        Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_PartNumber"), Area.Right - 4, Area.Top, e)

        Utility.DrawRightText(LanguageService.GetString("PurchaseOrderForm_Qty"), Area.Right - 2.3, Area.Top, e)
        Utility.DrawRightText(LanguageService.GetString("PurchaseOrderForm_ListPrice"), Area.Right - 1.5, Area.Top, e)
        Utility.DrawLeftText(LanguageService.GetString("PurchaseOrderForm_Notes"), Area.Right - 1.4, Area.Top, e)
    End Sub

    Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)

        MyBase.OnBeginPrint(e)

        ' Without this reset, printing after a preview would begin with index already past the
        ' last line, and no detail rows would print.
        index = 0
    End Sub

    Private Sub PurchaseOrderForm_PageFooter(ByVal sender As Object, ByVal e As EltaLio.Core.Reports.ReportPageEventArgs, ByVal Area As System.Drawing.RectangleF) Handles Me.PageFooter
        ' Every page gets the configured report disclaimer through the shared footer drawer.
        Utility.DrawReportFooter(ReportInfo.ReportDisclaimer, Me, e, Area)
    End Sub

    Public Overrides Sub Email()

        ' Any failing statement is skipped and the next one runs, so the body can be sent with
        ' some parts missing.
        On Error Resume Next

        Dim LanguageService As New EltaLio.Core.Languages.LanguageService
        Dim mail As Message

        LanguageService.SetLocaleNow()

        Dim toHere As String = mPO.Vendor.Email
        Dim printAddr1 As String
        Dim printAddr2 As String
        Dim printCity As String
        Dim body As String

        Dim i As Integer

        'if the physical address is empty use the mailing address.
        If Len(Trim(ReportInfo.PhyAdd1)) = 0 Then
            printAddr1 = ReportInfo.MailAdd1
            printAddr2 = ReportInfo.MailAdd2
            printCity = ReportInfo.MailCity & ", " & ReportInfo.MailState & " " & ReportInfo.MailZip
        Else
            printAddr1 = ReportInfo.PhyAdd1
            printAddr2 = ReportInfo.PhyAdd2
            printCity = ReportInfo.PhyCity & ", " & ReportInfo.PhyState & " " & ReportInfo.PhyZip
        End If

        ' The subject is the localized purchase-order label followed by the company name.
        Dim subj As String = LanguageService.GetString("PurchaseOrderForm_PurchaseOrder")
        subj += " " & ReportInfo.CompanyName
        Dim Number As String = mPO.Number.ToString
        Dim PurchaseDate As String = mPO.Date
        Dim DueDate As String = mPO.Due

        Dim AuthOf As String = ReportInfo.CompanyName
        Dim ShopContact As String = mPO.POManager

        'body part
        body = LanguageService.GetString("PurchaseOrderForm_PurchaseOrder")
        ' The trimmed number is appended right after the label, with no space between them.
        body += Trim(Number)
        body += " " & LanguageService.GetString("PurchaseOrderForm_Date") & " " & PurchaseDate & " " & LanguageService.GetString("PurchaseOrderForm_DueBy") & " " & DueDate & vbCrLf

        body += vbCrLf & LanguageService.GetString("PurchaseOrderForm_To") & "    " & mPO.VendorName & vbCrLf
        body += LanguageService.GetString("PurchaseOrderForm_Attn") & "  " & mPO.AttnTo & vbCrLf
        body += LanguageService.GetString("PurchaseOrderForm_Addr") & "  " & mPO.Vendor.Address1Line1 & vbCrLf
        body += "       " & mPO.Vendor.Address1Line2 & vbCrLf
        body += LanguageService.GetString("PurchaseOrderForm_Phone") & " " & mPO.Vendor.PhonNum1 & vbCrLf

        body += vbCrLf
        ' This repeats the discount banner from the printed header, and only for a nonzero
        ' ProfitPct.
        If mPO.Vendor.ProfitPct <> 0 Then
            body += "*** " & mPO.Vendor.ProfitPct & "% " & LanguageService.GetString("PurchaseOrderForm_PartsDiscountLevel") & " ***" & vbCrLf
        End If
        body += vbCrLf

        body += LanguageService.GetString("PurchaseOrderForm_From") & "  " & AuthOf & vbCrLf
        ' The shop contact gets its own indented line only when it is not blank.
        If Len(Trim(ShopContact)) <> 0 Then
            body += "       " & ShopContact & vbCrLf
        End If
        body += LanguageService.GetString("PurchaseOrderForm_Addr") & "  " & printAddr1 & " " & printAddr2 & vbCrLf
        body += "       " & printCity & vbCrLf
        body += LanguageService.GetString("PurchaseOrderForm_Phone") & " " & ReportInfo.PhoneNumber & vbCrLf
        body += LanguageService.GetString("PurchaseOrderForm_Fax") & "   " & ReportInfo.FaxNumber & vbCrLf

        If Len(Trim(mPO.DeliveryNote)) <> 0 Then
            body += vbCrLf & LanguageService.GetString("PurchaseOrderForm_DeliveryNote") & " " & vbCrLf
            body += mPO.DeliveryNote & vbCrLf
        End If

        body += vbCrLf
        body += LanguageService.GetString("PurchaseOrderForm_Veh") & "   " & mPO.Parent.Vehicle.Year & " " & mPO.Parent.Vehicle.Make & " " & mPO.Parent.Vehicle.Model & " " & mPO.Parent.Vehicle.Style & vbCrLf
        body += "       Color: " & mPO.Parent.Vehicle.Color & " Tones: " & mPO.Parent.Vehicle.Tones & " Stages: " & mPO.Parent.Vehicle.Stages & vbCrLf
        body += "       Paint Code: " & mPO.Parent.Vehicle.PaintCode & " Trim Code: " & mPO.Parent.Vehicle.TrimCode & vbCrLf
        body += LanguageService.GetString("PurchaseOrderForm_") & "   " & mPO.Parent.Vehicle.VIN & vbCrLf
        body += vbCrLf
        body += "*** " & LanguageService.GetString("PurchaseOrderForm_Parts") & " ***" & vbCrLf
        body += "*** " & LanguageService.GetString("PurchaseOrderForm_VerifyAllPartNumbersByVinAndModel") & " ***" & vbCrLf

        body += vbCrLf
        ' The column titles are written in two rows, with the Notes title indented on the second
        ' row to match the indented notes under each part line.
        body += LanguageService.GetString("PurchaseOrderForm_LineNbr") & " | " & LanguageService.GetString("PurchaseOrderForm_Description") & "     | " & LanguageService.GetString("PurchaseOrderForm_PartNumber") & "             |" & LanguageService.GetString("PurchaseOrderForm_Qty") & "     | " & LanguageService.GetString("PurchaseOrderForm_ListPrice") & vbCrLf
        body += "   " & LanguageService.GetString("PurchaseOrderForm_Notes") & "                                                    " & vbCrLf
        body += vbCrLf

        Dim line As POLine
        ' Each part becomes one fixed-width row. PadRight followed by Left forces an exact width,
        ' so a 31-character description is cut to 29 and "Hood" is padded to 29. The quantity is
        ' right-aligned in 3 characters, so 2 becomes "  2". The unit price uses two decimals in 6
        ' characters, so 12.5 becomes " 12.50".
        For i = 0 To mPO.Lines.Count - 1
            line = mPO.Lines(i)
            body += Microsoft.VisualBasic.Left(line.LineNumber.ToString.PadRight(5), 5) & "  "
            body += Microsoft.VisualBasic.Left(line.Description.PadRight(29), 29) & "  "
            body += Microsoft.VisualBasic.Left(line.PartNumber.PadRight(19), 19) & "  "
            body += Microsoft.VisualBasic.Right(line.QtyOrdered.ToString.PadLeft(3), 3) & "  "
            body += Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Format(line.GetEach, "0.00").PadLeft(6), 6)
            body += vbCrLf
            ' Appending "" turns a Nothing value into an empty string before Trim. Notes are
            ' written on their own indented line under the part.
            If Len(Trim(line.Notes & "")) <> 0 Then
                body += "   " & line.Notes & vbCrLf
            End If
            line = Nothing
        Next

        body += vbCrLf
        Dim POnotes As String
        POnotes = mPO.Notes
        If Len(Trim(POnotes)) <> 0 Then
            body += LanguageService.GetString("PurchaseOrderForm_PurchaseOrderNotes") & vbCrLf
            body += POnotes & vbCrLf
            body += vbCrLf
        End If
        body += vbCrLf
        ' The authorization line ends with the current date and time in its default string form.
        body += LanguageService.GetString("PurchaseOrderForm_AuthorizedOn") & " " & Now

        mail = New Message()
        ' Confirmation is set, with today's short date, only when SendMail returns True.
        If mail.SendMail(toHere, subj, body, True) = True Then mPO.Confirmation = "PO Emailed " & Today.ToShortDateString
    End Sub

End Class
