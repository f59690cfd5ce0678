' Extends PrintPageEventArgs with a default font, fore and back colours, and a HasMoreRecords flag
' for report rendering. Only this assembly can create one, by copying an existing print page
' event.
Option Explicit On 

Imports System.Drawing

Public Class ReportPageEventArgs
    Inherits System.Drawing.Printing.PrintPageEventArgs


    Protected m_HasMoreRecords As Boolean
    Protected m_Font As Font
    Protected m_ForeColor As Color
    Protected m_BackColor As Color

    Friend Sub New(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                  ByVal Font As Font, _
                  ByVal ForeColor As Color, _
                  ByVal BackColor As Color)
        ' Only graphics, margin and page bounds, and page settings are copied, so HasMorePages and
        ' Cancel start at their defaults here.
        MyBase.New(e.Graphics, e.MarginBounds, e.PageBounds, e.PageSettings)
        Me.Font = Font
        Me.ForeColor = ForeColor
        Me.BackColor = BackColor
    End Sub

    ''' <summary>
    ''' Kept separately from the inherited HasMorePages; setting one does not change the other.
    ''' </summary>
    Public Property HasMoreRecords() As Boolean
        Get
            Return m_HasMoreRecords
        End Get

        Set(ByVal Value As Boolean)
            m_HasMoreRecords = Value
        End Set
    End Property

    Public Property Font() As Font
        Get
            Return m_Font
        End Get

        Set(ByVal Value As Font)
            ' A Nothing font is ignored and the current one stays; a Nothing Font passed to the
            ' constructor therefore leaves Font as Nothing.
            If Value IsNot Nothing Then
                m_Font = Value
            End If
        End Set
    End Property

    Public Property ForeColor() As Color
        Get
            Return m_ForeColor
        End Get

        Set(ByVal Value As Color)
            m_ForeColor = Value
        End Set
    End Property

    Public Property BackColor() As Color
        Get
            Return m_BackColor
        End Get

        Set(ByVal Value As Color)
            m_BackColor = Value
        End Set
    End Property
End Class
