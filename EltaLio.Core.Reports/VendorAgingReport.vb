Option Explicit On
Option Strict On

''' <summary>
''' Report with no sections or handlers of its own, so it prints only what ReportBase draws.
''' </summary>
Public Class VendorAgingReport
    Inherits ReportBase

#Region " Component Designer Generated Code "

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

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

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE:  The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

#Region " Code which needs to be customized for each report "
    ''' <summary>
    ''' Only the base setup runs here. The empty With block changes no fonts, heights or margins.
    ''' </summary>
    Protected Overrides Sub SetupReport()
        MyBase.SetupReport()

        With Me

        End With
    End Sub
#End Region
End Class
