''' <summary>
''' Draws the shared parts of printed report pages through the Graphics, font and fore color carried
''' by a ReportPageEventArgs: centered headers, a form header with an identifier, a company block
''' beside four labeled values, a footer with timestamp and page number, lines and boxes. Text goes
''' through three families of overloads that differ only in where the font and brush come from. Each
''' overload builds a StringFormat for alignment and trimming and hands off to one of two private
''' DrawString methods. Positions are in the Graphics' page units, and the header helpers place
''' themselves inside an Area rectangle.
''' </summary>
Public Module Utility

    ''' <summary>
    ''' Stacks two centered lines at the top of Area: the company name in e.Font, then the report
    ''' title one measured line lower. The horizontal center is Area.Left plus half the width, so a
    ''' left of 0.5 and a width of 7.5 give 4.25.
    ''' </summary>
    Public Sub DrawReportHeader(ByVal Company As String, ByVal Report As String, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)

        Dim g As Graphics = e.Graphics

        Dim h As Single

        Dim s As SizeF
        s = g.MeasureString(Company, e.Font)
        ' Only the company string's height is measured, so the title sits directly under that line
        ' however tall the title itself would measure.
        h = s.Height

        DrawCenterText(Company, (Area.Width / 2) + Area.Left, Area.Top, e)
        DrawCenterText(Report, (Area.Width / 2) + Area.Left, Area.Top + h, e)

    End Sub

    ''' <summary>
    ''' Centers one line in a 10-point regular face of e.Font's family, 0.5 below Area.Top. The font
    ''' is created on each call and released by Using.
    ''' </summary>
    Public Sub DrawReportSubHeader(ByVal s As String, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)

        Dim g As Graphics = e.Graphics
        Using myFont As New Font(e.Font.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)

            DrawCenterText(s, myFont, (Area.Width / 2) + Area.Left, Area.Top + 0.5F, e)
        End Using

    End Sub

    ''' <summary>
    ''' Puts the report name at the top-left of Area and the identifier label and value at the
    ''' top-right.
    ''' </summary>
    Public Sub DrawFormHeader(ByVal Report As String, ByVal Identifier As String, ByVal IdentifierLabel As String, _
                              ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)

        Dim g As Graphics = e.Graphics

        DrawLeftText(Report, Area.Left, Area.Top, e)


        ' The label starts 3 units left of the right edge and the value is right-aligned on that
        ' edge, so the two share that last strip of width.
        DrawLeftText(IdentifierLabel, Area.Left + Area.Width - 3, Area.Top, e)
        DrawRightText(Identifier, Area.Right, Area.Top, e)


    End Sub

    ''' <summary>
    ''' Lays out two columns inside Area and returns how far down they reach, as an offset from
    ''' Area.Top rather than an absolute position. The left column shows the company name, two
    ''' mailing lines and the phone list from ReportInfo. The right column shows four label/value
    ''' rows, the two strings first and then the two dates.
    ''' </summary>
    Public Function DrawFormSubHeader(ByVal Date1Label As String, ByVal Date1Value As Object, ByVal Date2Label As String, ByVal Date2Value As Object, _
                                      ByVal String1Label As String, ByVal String1Value As String, ByVal String2Label As String, ByVal String2Value As String, ByVal ReportInfo As ROReportInformation, _
                                      ByVal e As ReportPageEventArgs, ByVal Area As RectangleF) As Single

        Dim CompanyFont As New Font(e.Font.FontFamily, 12, FontStyle.Bold, GraphicsUnit.Point)
        Dim AddressFont As New Font(e.Font.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point)

        Dim LineHeight As Single

        ' Both columns start 0.5 below Area.Top. This running offset is relative and is added to
        ' Area.Top on each draw.
        Dim CurrentTop As Single = 0.5F

        ' Each 10-point row advances by the measured height of one letter in that font, while the
        ' company line advances by its own bold 12-point height.
        LineHeight = e.Graphics.MeasureString("A", AddressFont).Height

        DrawLeftText(ReportInfo.CompanyName, CompanyFont, Area.Left, Area.Top + CurrentTop, e)
        CurrentTop += e.Graphics.MeasureString("A", CompanyFont).Height

        DrawLeftText(ReportInfo.MailingAddressL1, AddressFont, Area.Left, Area.Top + CurrentTop, e)
        CurrentTop += LineHeight

        DrawLeftText(ReportInfo.MailingAddressL2, AddressFont, Area.Left, Area.Top + CurrentTop, e)
        CurrentTop += LineHeight

        ' The phone line does not advance CurrentTop, because CurrentTop is reset just below for
        ' the right column.
        DrawLeftText(ReportInfo.PhoneList, AddressFont, Area.Left, Area.Top + CurrentTop, e)


        ' The right column starts so that its first row ends where the company name line ends,
        ' which lines its later rows up with the left column's 10-point lines. With a company
        ' height of 0.25 and a line height of 0.17 this gives 0.58, and that row ends at 0.75,
        ' like the name line.
        CurrentTop = 0.5F + (e.Graphics.MeasureString("A", CompanyFont).Height - LineHeight)


        ' Labels are left-aligned 3 units in from Area.Right while values are right-aligned on
        ' Area.Right, so each label and its value share the same strip.
        DrawLeftText(String1Label, AddressFont, Area.Right - 3, Area.Top + CurrentTop, e)
        DrawRightText(String1Value, AddressFont, Area.Right, Area.Top + CurrentTop, e)
        CurrentTop += LineHeight

        DrawLeftText(String2Label, AddressFont, Area.Right - 3, Area.Top + CurrentTop, e)
        DrawRightText(String2Value, AddressFont, Area.Right, Area.Top + CurrentTop, e)
        CurrentTop += LineHeight

        DrawLeftText(Date1Label, AddressFont, Area.Right - 3, Area.Top + CurrentTop, e)
        ' A date value prints as a short date in the current culture. Any other object prints its
        ' ToString, which is empty for DBNull. Nothing prints no value, but the label is still
        ' drawn.
        If IsDate(Date1Value) Then
            Dim d As Date = CDate(Date1Value)
            DrawRightText(d.ToShortDateString, AddressFont, Area.Right, Area.Top + CurrentTop, e)
        ElseIf Not (Date1Value Is Nothing) Then
            DrawRightText(Date1Value.ToString, AddressFont, Area.Right, Area.Top + CurrentTop, e)
        End If
        CurrentTop += LineHeight

        DrawLeftText(Date2Label, AddressFont, Area.Right - 3, Area.Top + CurrentTop, e)
        If IsDate(Date2Value) Then
            Dim d As Date = CDate(Date2Value)
            DrawRightText(d.ToShortDateString, AddressFont, Area.Right, Area.Top + CurrentTop, e)
        ElseIf Not (Date2Value Is Nothing) Then
            DrawRightText(Date2Value.ToString, AddressFont, Area.Right, Area.Top + CurrentTop, e)
        End If
        CurrentTop += LineHeight

        CompanyFont.Dispose()
        AddressFont.Dispose()
        ' After four rows the result is 0.5 plus the company height plus three line heights, which
        ' is also the bottom of the left column's phone line, so it marks where both columns end.
        ' With the numbers above that is 0.5 + 0.25 + 0.51 = 1.26.
        Return (CurrentTop)

    End Function


    ''' <summary>
    ''' Draws one footer line at the fixed vertical position 10.76, whatever Area.Top and
    ''' Area.Bottom are. Area supplies only the horizontal extent.
    ''' </summary>
    Public Sub DrawReportFooter(ByVal s As String, ByVal Report As ReportDocument, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)

        Dim g As Graphics = e.Graphics

        Dim b As Single = 10.76F
        Dim d As Date = Now


        ' The timestamp is taken at the moment the footer is drawn, in the current culture's
        ' default date-time format, so pages in one run can show different times.
        DrawLeftText(d.ToString, Area.Left, b, e)
        DrawCenterText(s, (Area.Width / 2) + Area.Left, b, e)
        ' The page number is read from the ReportDocument passed in, not from the event arguments.
        DrawRightText("Page " & Report.Page, Area.Right, b, e)


    End Sub


    ''' <summary>
    ''' Draws a horizontal line across the full width of Area, offset below its top, in e.ForeColor.
    ''' The pen is disposed right after drawing.
    ''' </summary>
    Public Sub DrawSolidLine(ByVal LineWidth As Single, ByVal offset As Single, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)

        Dim myPen As New Pen(e.ForeColor, LineWidth)

        e.Graphics.DrawLine(myPen, Area.Left, Area.Top + offset, Area.Left + Area.Width, Area.Top + offset)
        myPen.Dispose()

    End Sub

    ''' <summary>
    ''' Works like DrawSolidLine with a zero offset, drawing along Area.Top.
    ''' </summary>
    Public Sub DrawSolidLineAtTop(ByVal LineWidth As Single, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)

        Dim myPen As New Pen(e.ForeColor, LineWidth)

        e.Graphics.DrawLine(myPen, Area.Left, Area.Top, Area.Right, Area.Top)
        myPen.Dispose()

    End Sub

    ''' <summary>
    ''' Draws along Area.Bottom, which is Area.Top plus Area.Height.
    ''' </summary>
    Public Sub DrawSolidLineAtBottom(ByVal LineWidth As Single, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)

        Dim myPen As New Pen(e.ForeColor, LineWidth)

        e.Graphics.DrawLine(myPen, Area.Left, Area.Bottom, Area.Right, Area.Bottom)
        myPen.Dispose()

    End Sub

    ''' <summary>
    ''' Fills before outlining, so the fill does not paint over the border. The fill color comes
    ''' from a pen's Brush, and both pens are disposed at the end.
    ''' </summary>
    Public Sub DrawFilledBox(ByVal LineWidth As Single, ByVal LineColor As Color, ByVal FillColor As Color, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)

        Dim BorderPen As New Pen(LineColor, LineWidth)
        Dim FillPen As New Pen(FillColor)

        e.Graphics.FillRectangle(FillPen.Brush, Area)
        e.Graphics.DrawRectangle(BorderPen, Area.Left, Area.Top, Area.Width, Area.Height)
        BorderPen.Dispose()
        FillPen.Dispose()


    End Sub


    ''' <summary>
    ''' Draws the outline only, leaving whatever is already drawn inside the box visible.
    ''' </summary>
    Public Sub DrawBox(ByVal LineWidth As Single, ByVal LineColor As Color, ByVal e As ReportPageEventArgs, ByVal Area As RectangleF)

        Dim BorderPen As New Pen(LineColor, LineWidth)
        e.Graphics.DrawRectangle(BorderPen, Area.Left, Area.Top, Area.Width, Area.Height)
        BorderPen.Dispose()

    End Sub


#Region " DrawText Routines with e.ForeColor and e.Font "

    ''' <summary>
    ''' This first group uses e.Font and a brush made from e.ForeColor. With no layout box the text
    ''' wraps only at line breaks inside s, and left marks where the text starts.
    ''' </summary>
    Public Sub DrawLeftText(ByVal s As String, ByVal left As Single, ByVal top As Single, ByVal e As ReportPageEventArgs)

        Using format As New StringFormat
            Using myBrush As New SolidBrush(e.ForeColor)
                DrawString(s, e.Font, myBrush, left, top, format, e)
            End Using
        End Using


    End Sub

    ''' <summary>
    ''' With Center alignment at a point, GDI+ centers the text on left, so callers pass the
    ''' midpoint rather than the left edge.
    ''' </summary>
    Public Sub DrawCenterText(ByVal s As String, ByVal left As Single, ByVal top As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Center

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, e.Font, myBrush, left, top, format, e)
        End Using
        format.Dispose()

    End Sub


    ''' <summary>
    ''' With Far alignment at a point, left becomes the right end of the text, so callers pass a
    ''' right edge, as DrawFormHeader does with Area.Right.
    ''' </summary>
    Public Sub DrawRightText(ByVal s As String, ByVal left As Single, ByVal top As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Far

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, e.Font, myBrush, left, top, format, e)
        End Using
        format.Dispose()

    End Sub

    ''' <summary>
    ''' The fitted variants draw into the box given by left, top, width and height. The default
    ''' format wraps words inside that box, and with EllipsisCharacter any text that does not fit
    ''' ends in an ellipsis instead of being cut off.
    ''' </summary>
    Public Sub DrawLeftFittedTextE(ByVal s As String, ByVal left As Single, ByVal top As Single, _
                                   ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Trimming = StringTrimming.EllipsisCharacter

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, e.Font, myBrush, left, top, width, height, format, e)
        End Using
        format.Dispose()

    End Sub

    ''' <summary>
    ''' Far alignment puts the end of each line against left + width.
    ''' </summary>
    Public Sub DrawRightFittedTextE(ByVal s As String, ByVal left As Single, ByVal top As Single, _
                          ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)


        Dim format As New StringFormat

        format.Alignment = StringAlignment.Far

        format.Trimming = StringTrimming.EllipsisCharacter

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, e.Font, myBrush, left, top, width, height, format, e)
        End Using
        format.Dispose()

    End Sub

    ''' <summary>
    ''' Center alignment centers each line between left and left + width.
    ''' </summary>
    Public Sub DrawCenterFittedTextE(ByVal s As String, ByVal left As Single, ByVal top As Single, _
                          ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Center

        format.Trimming = StringTrimming.EllipsisCharacter

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, e.Font, myBrush, left, top, width, height, format, e)
        End Using
        format.Dispose()

    End Sub

    ''' <summary>
    ''' The C variants use Character trimming, which cuts overflowing text at the last character
    ''' that fits, with no ellipsis.
    ''' </summary>
    Public Sub DrawLeftFittedTextC(ByVal s As String, ByVal left As Single, ByVal top As Single, _
                                   ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Trimming = StringTrimming.Character

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, e.Font, myBrush, left, top, width, height, format, e)
        End Using
        format.Dispose()

    End Sub

    Public Sub DrawRightFittedTextC(ByVal s As String, ByVal left As Single, ByVal top As Single, _
                          ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Far

        format.Trimming = StringTrimming.Character

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, e.Font, myBrush, left, top, width, height, format, e)
        End Using
        format.Dispose()

    End Sub

    Public Sub DrawCenterFittedTextC(ByVal s As String, ByVal left As Single, ByVal top As Single, _
                          ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Center

        format.Trimming = StringTrimming.Character

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, e.Font, myBrush, left, top, width, height, format, e)
        End Using
        format.Dispose()

    End Sub

#End Region

#Region " DrawText Routines with specified font "

    ''' <summary>
    ''' The second group takes the font from the caller, who keeps ownership of it and disposes it.
    ''' Only the brush and the format are created and disposed here.
    ''' </summary>
    Public Sub DrawLeftText(ByVal s As String, ByVal font As Font, ByVal left As Single, ByVal top As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, font, myBrush, left, top, format, e)
        End Using
        format.Dispose()


    End Sub

    Public Sub DrawCenterText(ByVal s As String, ByVal font As Font, ByVal left As Single, ByVal top As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Center

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, font, myBrush, left, top, format, e)
        End Using
        format.Dispose()

    End Sub


    Public Sub DrawRightText(ByVal s As String, ByVal font As Font, ByVal left As Single, ByVal top As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Far

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, font, myBrush, left, top, format, e)
        End Using
        format.Dispose()

    End Sub


    Public Sub DrawLeftFittedTextE(ByVal s As String, ByVal font As Font, ByVal left As Single, ByVal top As Single, _
                                   ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Trimming = StringTrimming.EllipsisCharacter

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, font, myBrush, left, top, width, height, format, e)
        End Using
        format.Dispose()

    End Sub

    Public Sub DrawRightFittedTextE(ByVal s As String, ByVal font As Font, ByVal left As Single, ByVal top As Single, _
                          ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)


        Dim format As New StringFormat

        format.Alignment = StringAlignment.Far

        format.Trimming = StringTrimming.EllipsisCharacter

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, font, myBrush, left, top, width, height, format, e)
        End Using
        format.Dispose()

    End Sub

    Public Sub DrawCenterFittedTextE(ByVal s As String, ByVal font As Font, ByVal left As Single, ByVal top As Single, _
                          ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Center

        format.Trimming = StringTrimming.EllipsisCharacter

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, font, myBrush, left, top, width, height, format, e)
        End Using
        format.Dispose()

    End Sub


    Public Sub DrawLeftFittedTextC(ByVal s As String, ByVal font As Font, ByVal left As Single, ByVal top As Single, _
                                   ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Trimming = StringTrimming.Character

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, font, myBrush, left, top, width, height, format, e)
        End Using
        format.Dispose()

    End Sub

    Public Sub DrawRightFittedTextC(ByVal s As String, ByVal font As Font, ByVal left As Single, ByVal top As Single, _
                          ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Far

        format.Trimming = StringTrimming.Character

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, font, myBrush, left, top, width, height, format, e)
        End Using
        format.Dispose()

    End Sub

    Public Sub DrawCenterFittedTextC(ByVal s As String, ByVal font As Font, ByVal left As Single, ByVal top As Single, _
                          ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Center

        format.Trimming = StringTrimming.Character

        Using myBrush As New SolidBrush(e.ForeColor)
            DrawString(s, font, myBrush, left, top, width, height, format, e)
        End Using
        format.Dispose()

    End Sub

#End Region

#Region " DrawText Routines with Brush and Specified font "

    ''' <summary>
    ''' The third group takes both the font and the brush from the caller and disposes neither. Only
    ''' the StringFormat made here is released.
    ''' </summary>
    Public Sub DrawLeftText(ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal left As Single, ByVal top As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        DrawString(s, font, brush, left, top, format, e)
        format.Dispose()

    End Sub

    Public Sub DrawCenterText(ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal left As Single, ByVal top As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Center

        DrawString(s, font, brush, left, top, format, e)
        format.Dispose()

    End Sub


    Public Sub DrawRightText(ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal left As Single, ByVal top As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Far

        DrawString(s, font, brush, left, top, format, e)
        format.Dispose()

    End Sub


    Public Sub DrawLeftFittedTextE(ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal left As Single, ByVal top As Single, _
                                   ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Trimming = StringTrimming.EllipsisCharacter

        DrawString(s, font, brush, left, top, width, height, format, e)
        format.Dispose()

    End Sub

    Public Sub DrawRightFittedTextE(ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal left As Single, ByVal top As Single, _
                          ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)


        Dim format As New StringFormat

        format.Alignment = StringAlignment.Far

        format.Trimming = StringTrimming.EllipsisCharacter

        DrawString(s, font, brush, left, top, width, height, format, e)
        format.Dispose()

    End Sub

    Public Sub DrawCenterFittedTextE(ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal left As Single, ByVal top As Single, _
                          ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Center

        format.Trimming = StringTrimming.EllipsisCharacter

        DrawString(s, font, brush, left, top, width, height, format, e)
        format.Dispose()

    End Sub


    Public Sub DrawLeftFittedTextC(ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal left As Single, ByVal top As Single, _
                                   ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Trimming = StringTrimming.Character

        DrawString(s, font, brush, left, top, width, height, format, e)
        format.Dispose()

    End Sub

    Public Sub DrawRightFittedTextC(ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal left As Single, ByVal top As Single, _
                          ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Far

        format.Trimming = StringTrimming.Character

        DrawString(s, font, brush, left, top, width, height, format, e)
        format.Dispose()

    End Sub

    Public Sub DrawCenterFittedTextC(ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal left As Single, ByVal top As Single, _
                          ByVal width As Single, ByVal height As Single, ByVal e As ReportPageEventArgs)

        Dim format As New StringFormat

        format.Alignment = StringAlignment.Center

        format.Trimming = StringTrimming.Character

        DrawString(s, font, brush, left, top, width, height, format, e)
        format.Dispose()

    End Sub


#End Region

    ''' <summary>
    ''' All point-anchored text ends here and is drawn on e.Graphics with the caller's format.
    ''' </summary>
    Private Sub DrawString(ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal left As Single, ByVal top As Single, _
            ByVal format As StringFormat, ByVal e As ReportPageEventArgs)

        Dim g As Graphics = e.Graphics

        g.DrawString(s, font, brush, left, top, format)

    End Sub

    ''' <summary>
    ''' Builds the layout rectangle from the four numbers so that wrapping, trimming and alignment
    ''' apply inside it. Center and Far therefore position text within the width rather than around
    ''' left.
    ''' </summary>
    Private Sub DrawString(ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal left As Single, ByVal top As Single, _
            ByVal width As Single, ByVal height As Single, ByVal format As StringFormat, ByVal e As ReportPageEventArgs)

        Dim g As Graphics = e.Graphics
        Dim r As New RectangleF(left, top, width, height)

        g.DrawString(s, font, brush, r, format)

    End Sub

End Module
