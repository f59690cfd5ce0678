Imports System.Drawing
Imports System.Drawing.Printing

''' <summary>
''' The report engine (written for this project from its reports' callers): a PrintDocument that
''' lays out the report in inches, band by band. ReportHeader on page 1, PageHeader on every page,
''' then GroupHeader1 / DetailLine / GroupFooter1 repeated while the handlers set HasMoreRecords,
''' ReportFooter once, and PageFooter at the foot of every page. A band that does not fit above the
''' page footer moves to the next page, unless the page has no body band yet.
''' </summary>
Public Class ReportDocument
    Inherits PrintDocument

    Public Event ReportHeader(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)
    Public Event PageHeader(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)
    Public Event GroupHeader1(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)
    Public Event DetailLine(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)
    Public Event GroupFooter1(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)
    Public Event ReportFooter(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)
    Public Event PageFooter(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)

    Private Enum Sections
        GroupHeader
        Detail
        GroupFooter
        ReportFooter
        Done
    End Enum

    Private mPage As Integer
    Private mSection As Sections
    Private mReportHeaderFont, mPageHeaderFont, mPageFooterFont, mReportFooterFont, mGroupHeader1Font, mGroupFooter1Font As Font

    ' Heights of the bands, in inches. Levels 2 and 3 are kept for the reports that set them.
    Public Property ReportHeaderHeight As Single
    Public Property ReportFooterHeight As Single
    Public Property PageHeaderHeight As Single
    Public Property PageFooterHeight As Single
    Public Property DetailLineHeight As Single
    Public Property GroupHeader1Height As Single
    Public Property GroupHeader2Height As Single
    Public Property GroupHeader3Height As Single
    Public Property GroupFooter1Height As Single
    Public Property GroupFooter2Height As Single
    Public Property GroupFooter3Height As Single

    Public Property ForeColor As Color = Color.Black
    Public Property BackColor As Color = Color.White

    ''' <summary>Font of the detail lines, and of every band whose own font is not set.</summary>
    Public Property DefaultFont As Font = New Font(FontFamily.GenericSansSerif, 10.0!, FontStyle.Regular, GraphicsUnit.Point)

    Public Property ReportHeaderFont As Font
        Get
            Return If(mReportHeaderFont, DefaultFont)
        End Get
        Set(ByVal Value As Font)
            mReportHeaderFont = Value
        End Set
    End Property

    Public Property PageHeaderFont As Font
        Get
            Return If(mPageHeaderFont, DefaultFont)
        End Get
        Set(ByVal Value As Font)
            mPageHeaderFont = Value
        End Set
    End Property

    Public Property PageFooterFont As Font
        Get
            Return If(mPageFooterFont, DefaultFont)
        End Get
        Set(ByVal Value As Font)
            mPageFooterFont = Value
        End Set
    End Property

    Public Property ReportFooterFont As Font
        Get
            Return If(mReportFooterFont, DefaultFont)
        End Get
        Set(ByVal Value As Font)
            mReportFooterFont = Value
        End Set
    End Property

    Public Property GroupHeader1Font As Font
        Get
            Return If(mGroupHeader1Font, DefaultFont)
        End Get
        Set(ByVal Value As Font)
            mGroupHeader1Font = Value
        End Set
    End Property

    Public Property GroupFooter1Font As Font
        Get
            Return If(mGroupFooter1Font, DefaultFont)
        End Get
        Set(ByVal Value As Font)
            mGroupFooter1Font = Value
        End Set
    End Property

    ''' <summary>
    ''' Mono gives the printer's default paper only to the first PrinterSettings of a process (later
    ''' ones get A4), so there every report keeps the paper the first one got.
    ''' </summary>
    Private Shared mMonoPaper As PaperSize

    Public Sub New()
        MyBase.New()
        MyBase.PrinterSettings = New ReportPrinterSettings
        If Type.GetType("Mono.Runtime") Is Nothing Then Return
        If mMonoPaper Is Nothing Then mMonoPaper = DefaultPageSettings.PaperSize
        DefaultPageSettings.PaperSize = mMonoPaper
    End Sub

    ''' <summary>The reports size their bands with PrinterSettings.CreateMeasurementGraphics.</summary>
    Public Shadows Property PrinterSettings As ReportPrinterSettings
        Get
            If Not TypeOf MyBase.PrinterSettings Is ReportPrinterSettings Then
                Dim Settings As New ReportPrinterSettings
                Settings.PrinterName = MyBase.PrinterSettings.PrinterName
                MyBase.PrinterSettings = Settings
            End If
            Return CType(MyBase.PrinterSettings, ReportPrinterSettings)
        End Get
        Set(ByVal Value As ReportPrinterSettings)
            MyBase.PrinterSettings = Value
        End Set
    End Property

    ''' <summary>The 1-based number of the page being drawn.</summary>
    Public ReadOnly Property Page As Integer
        Get
            Return mPage
        End Get
    End Property

    ''' <summary>Every print pass (preview, print, page setup) starts again at page 1.</summary>
    Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
        MyBase.OnBeginPrint(e)
        mPage = 0
        mSection = Sections.GroupHeader
    End Sub

    Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        mPage += 1
        e.Graphics.PageUnit = GraphicsUnit.Inch

        Dim args As New ReportPageEventArgs(e, DefaultFont, ForeColor, BackColor)
        Dim Left As Single = e.MarginBounds.Left / 100.0!
        Dim Width As Single = e.MarginBounds.Width / 100.0!
        Dim y As Single = e.MarginBounds.Top / 100.0!
        Dim Limit As Single = e.MarginBounds.Bottom / 100.0! - PageFooterHeight
        Dim BodyStarted As Boolean = False

        If mPage = 1 Then
            args.Font = ReportHeaderFont
            RaiseEvent ReportHeader(Me, args, New RectangleF(Left, y, Width, ReportHeaderHeight))
            y += ReportHeaderHeight
        End If
        args.Font = PageHeaderFont
        RaiseEvent PageHeader(Me, args, New RectangleF(Left, y, Width, PageHeaderHeight))
        y += PageHeaderHeight

        Do While mSection <> Sections.Done
            Dim Height As Single = BandHeight(mSection)
            ' Checked before raising: handlers move their cursors and cannot undo what they drew.
            If BodyStarted AndAlso y + Height > Limit + 0.0001! Then Exit Do
            BodyStarted = True
            Select Case mSection
                Case Sections.GroupHeader
                    args.HasMoreRecords = True
                Case Sections.Detail
                    args.HasMoreRecords = False
            End Select
            Raise(mSection, args, New RectangleF(Left, y, Width, Height))
            y += Height
            Select Case mSection
                Case Sections.GroupHeader
                    mSection = If(args.HasMoreRecords, Sections.Detail, Sections.ReportFooter)
                Case Sections.Detail
                    If Not args.HasMoreRecords Then mSection = Sections.GroupFooter
                Case Sections.GroupFooter
                    mSection = If(args.HasMoreRecords, Sections.GroupHeader, Sections.ReportFooter)
                Case Sections.ReportFooter
                    mSection = Sections.Done
            End Select
        Loop

        args.Font = PageFooterFont
        RaiseEvent PageFooter(Me, args, New RectangleF(Left, Limit, Width, PageFooterHeight))
        e.HasMorePages = (mSection <> Sections.Done)
    End Sub

    Private Function BandHeight(ByVal Section As Sections) As Single
        Select Case Section
            Case Sections.GroupHeader : Return GroupHeader1Height
            Case Sections.Detail : Return DetailLineHeight
            Case Sections.GroupFooter : Return GroupFooter1Height
            Case Else : Return ReportFooterHeight
        End Select
    End Function

    ''' <summary>Raises a body band's event with e.Font set to the band's font.</summary>
    Private Sub Raise(ByVal Section As Sections, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)
        Select Case Section
            Case Sections.GroupHeader
                e.Font = GroupHeader1Font
                RaiseEvent GroupHeader1(Me, e, Area)
            Case Sections.Detail
                e.Font = DefaultFont
                RaiseEvent DetailLine(Me, e, Area)
            Case Sections.GroupFooter
                e.Font = GroupFooter1Font
                RaiseEvent GroupFooter1(Me, e, Area)
            Case Else
                e.Font = ReportFooterFont
                RaiseEvent ReportFooter(Me, e, Area)
        End Select
    End Sub

End Class

''' <summary>
''' Printer settings whose CreateMeasurementGraphics also works on a runtime that lacks it (Mono
''' throws NotImplementedException): there the text is measured on a bitmap instead.
''' </summary>
Public Class ReportPrinterSettings
    Inherits PrinterSettings

    Public Shadows Function CreateMeasurementGraphics() As Graphics
        Try
            Return MyBase.CreateMeasurementGraphics()
        Catch ex As NotImplementedException
            Return Graphics.FromImage(New Bitmap(1, 1))
        End Try
    End Function

End Class
