Imports EltaLio.Core.Library
Imports EltaLio.Core.Languages

''' <summary>
''' Parts label report: one label per part, three across and ten down on a Letter sheet of
''' 2 5/8 x 1 inch laser labels. Each label names the work order, customer and vehicle, and the
''' part's line number, part number and description.
''' </summary>
''' <remarks></remarks>
Public Class PartLabels
    Inherits EltaLio.Core.Reports.ReportBase

    ' Label size and the distance from one label's left edge to the next one's, in inches. Each
    ' detail line is one row of labels.
    Private Const LabelWidth As Single = 2.625!
    Private Const LabelPitch As Single = 2.75!
    Private Const LabelHeight As Single = 1.0!
    Private Const LabelsAcross As Integer = 3

    Private mWorkorder As Workorder
    Private mParts As New Collection
    ''' <summary>
    ''' Starts at 1 because VB Collection items are numbered from 1. OnBeginPrint sets it back.
    ''' </summary>
    Private mPartIndex As Integer = 1

    Private LanguageService As New LanguageService

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    ''' <summary>
    ''' Runs the default constructor first, then registers the report with the designer's
    ''' container.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        Me.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

    End Sub

    Private components As System.ComponentModel.IContainer

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is set only in InitializeComponent, which the Workorder constructors
        ' skip, so it may be Nothing here.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Sub New(ByVal WO As EltaLio.Core.Library.Workorder)
        'Parts label report, laser based
        MyBase.New()
        mWorkorder = WO
        ' Every part of the work order, that is every line with a part number, gets a label.
        For x As Integer = 0 To WO.Lineitems.Count - 1
            If WO.Lineitems.Item(x).PartNumber <> "" Then mParts.Add(WO.Lineitems.Item(x))
        Next

        SetupReport()
    End Sub

    Public Sub New(ByVal WO As EltaLio.Core.Library.Workorder, ByVal parts As Collection)
        'Parts label report, laser based
        MyBase.New()
        mWorkorder = WO
        mParts = parts

        SetupReport()
    End Sub

    ''' <summary>
    ''' The labels are the only band: no headers or footers, one detail line a row of labels,
    ''' and the label sheet's margins.
    ''' </summary>
    Protected Overrides Sub SetupReport()
        Dim p As PartLabels

        MyBase.SetupReport()

        LanguageService.SetLocaleNow()

        p = Me 'For Intellisense

        With p
            .DefaultFont = New Font(.DefaultFont.FontFamily, 8.0!, FontStyle.Regular, GraphicsUnit.Point)
            .DetailLineHeight = LabelHeight
            ' Page margins are in hundredths of an inch.
            .DefaultPageSettings.Margins.Left = 19
            .DefaultPageSettings.Margins.Right = 19
            .DefaultPageSettings.Margins.Top = 50
            .DefaultPageSettings.Margins.Bottom = 50
            .DocumentName = LanguageService.GetString("PartLabels")
        End With
    End Sub

    Private Sub PartLabels_DetailLine(ByVal sender As Object, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF) Handles MyBase.DetailLine
        For Column As Integer = 0 To LabelsAcross - 1
            If mPartIndex > mParts.Count Then Exit For
            DrawLabel(CType(mParts.Item(mPartIndex), Lineitem), e, New RectangleF(Area.Left + Column * LabelPitch, Area.Top, LabelWidth, Area.Height))
            mPartIndex += 1
        Next
        e.HasMoreRecords = (mPartIndex <= mParts.Count)
    End Sub

    ''' <summary>
    ''' Four lines a tenth of an inch inside the label: WO number and customer in bold, the
    ''' vehicle, the line and part numbers, and the description.
    ''' </summary>
    Private Sub DrawLabel(ByVal Line As Lineitem, ByVal e As ReportPageEventArgs, ByVal Label As RectangleF)
        Dim BoldFont As New Font(e.Font, FontStyle.Bold)
        Dim LineHeight As Single = e.Graphics.MeasureString("A", e.Font).Height
        Dim Left As Single = Label.Left + 0.1!
        Dim Top As Single = Label.Top + 0.1!
        Dim Width As Single = Label.Width - 0.2!

        Utility.DrawLeftText(LanguageService.GetString("PartLabels_WO") & " " & mWorkorder.Number.ToString(), BoldFont, Left, Top, e)
        Utility.DrawLeftFittedTextE(mWorkorder.CustomerL1, BoldFont, Left + 0.8!, Top, Width - 0.8!, LineHeight, e)
        Utility.DrawLeftFittedTextE(mWorkorder.Vehicle.ServiceItemDescriptionL1, Left, Top + LineHeight, Width, LineHeight, e)
        Utility.DrawLeftText(LanguageService.GetString("PartLabels_Line") & " " & Line.LineNumber.ToString(), Left, Top + LineHeight * 2.0!, e)
        Utility.DrawLeftFittedTextE(Line.PartNumber, Left + 0.8!, Top + LineHeight * 2.0!, Width - 0.8!, LineHeight, e)
        Utility.DrawLeftFittedTextE(Line.Description, Left, Top + LineHeight * 3.0!, Width, LineHeight, e)
        BoldFont.Dispose()
    End Sub

    ''' <summary>
    ''' Printing after a preview starts again at the first part.
    ''' </summary>
    Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnBeginPrint(e)
        mPartIndex = 1
    End Sub


End Class
