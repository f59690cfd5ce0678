' EltaLio.Core.Controls command bars, written for this project from its callers (frmPreview) on
' WinForms ToolStrips.

Public Enum CommandBarStyle
    ''' <summary>
    ''' The CommandBar constructor accepts this value but never reads it; docking comes from
    ''' CommandBarCollection.Add.
    ''' </summary>
    Docked
End Enum

''' <summary>Hosts the command bars at the edge it is docked to.</summary>
Public Class CommandBarManager
    Inherits Panel

    ''' <summary>
    ''' Passing Me lets Add place each bar into this panel's Controls.
    ''' </summary>
    Private ReadOnly mCommandBars As New CommandBarCollection(Me)

    Public Sub New()
        Me.AutoSize = True
        ' The panel grows and shrinks to fit the stacked bars.
        Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
    End Sub

    Public ReadOnly Property CommandBars As CommandBarCollection
        Get
            Return mCommandBars
        End Get
    End Property
End Class

Public Class CommandBarCollection
    Private ReadOnly mOwner As CommandBarManager

    Friend Sub New(ByVal Owner As CommandBarManager)
        mOwner = Owner
    End Sub

    ''' <summary>Later bars go below the earlier ones.</summary>
    Public Sub Add(ByVal Bar As CommandBar)
        Bar.Dock = DockStyle.Top
        mOwner.Controls.Add(Bar)
        ' Controls.Add leaves the new bar at the back of the z-order, where it would dock above
        ' earlier bars; bringing it to the front makes it dock last, beneath them.
        Bar.BringToFront()
    End Sub
End Class

Public Class CommandBar
    Inherits ToolStrip

    Private ReadOnly mItems As CommandBarItemCollection

    Public Sub New(ByVal Style As CommandBarStyle)
        MyBase.New()
        Me.GripStyle = ToolStripGripStyle.Hidden
        mItems = New CommandBarItemCollection(Me)
    End Sub

    ''' <summary>
    ''' Shadows hides ToolStrip.Items, so code typed as CommandBar gets this wrapper instead.
    ''' </summary>
    Public Shadows ReadOnly Property Items As CommandBarItemCollection
        Get
            Return mItems
        End Get
    End Property
End Class

Public Class CommandBarItemCollection
    Private ReadOnly mBar As CommandBar

    Friend Sub New(ByVal Bar As CommandBar)
        mBar = Bar
    End Sub

    ''' <summary>The click handler gets the CommandBarButton as its sender.</summary>
    Public Function AddButton(ByVal Image As Image, ByVal Text As String, ByVal Click As EventHandler) As CommandBarButton
        Dim Button As New CommandBarButton(Text, Image, Click)
        Button.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
        ' The cast reaches the real ToolStrip items, since Items on CommandBar returns the
        ' wrapper.
        CType(mBar, ToolStrip).Items.Add(Button)
        Return Button
    End Function

    Public Sub AddSeparator()
        CType(mBar, ToolStrip).Items.Add(New ToolStripSeparator)
    End Sub
End Class

Public Class CommandBarButton
    Inherits ToolStripButton

    Public Sub New(ByVal Text As String, ByVal Image As Image, ByVal Click As EventHandler)
        ' The base constructor wires Click to this button's Click event.
        MyBase.New(Text, Image, Click)
    End Sub
End Class
