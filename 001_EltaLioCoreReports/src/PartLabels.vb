Imports EltaLio.Core.Library

''' <summary>
''' Parts label report.
''' </summary>
''' <remarks></remarks>
Public Class PartLabels
    Inherits EltaLio.Core.Reports.ReportBase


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

        SetupReport()
    End Sub

    Public Sub New(ByVal WO As EltaLio.Core.Library.Workorder, ByVal parts As Collection)
        'Parts label report, laser based
        MyBase.New()

        SetupReport()
    End Sub

    ''' <summary>
    ''' Only the base setup runs here. No fonts, section heights or margins are changed.
    ''' </summary>
    Protected Overrides Sub SetupReport()
        Dim p As PartLabels

        MyBase.SetupReport()


        ' p is Me under another name, and the With block below sets nothing.
        p = Me 'For Intellisense

        With p

        End With
    End Sub


End Class
