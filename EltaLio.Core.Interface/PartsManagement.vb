' A Windows Forms dialog for managing parts, built as a partial class whose constructor first
' creates the designer controls and then calls LoadSettings. Radio buttons pick what is shown and
' which kind of record is viewed, and context menus carry the line-item order, return, receive and
' add-misc commands. State shared across the class covers the current view, an in-use marker, a
' settings file in the startup folder and two vendor lists.
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports EltaLio.Core.Languages.Resources
Imports EltaLio.Core.Library

Partial Public Class PartsManagement
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' LoadSettings is called only after InitializeComponent, so the designer controls already
    ''' exist by the time settings are loaded.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ' load the default settings
        LoadSettings()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose; components stays Nothing when
        ' the designer added no components.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events, and assigning a
    ''' new object to a field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents btnOkay As System.Windows.Forms.Button
    Friend WithEvents optShowOrdered As System.Windows.Forms.RadioButton
    Friend WithEvents optShowAll As System.Windows.Forms.RadioButton
    Friend WithEvents optShowNotOrdered As System.Windows.Forms.RadioButton
    Friend WithEvents optViewWOs As System.Windows.Forms.RadioButton
    Friend WithEvents optViewPOs As System.Windows.Forms.RadioButton
    Friend WithEvents optViewVIs As System.Windows.Forms.RadioButton
    Friend WithEvents grpShow As System.Windows.Forms.GroupBox
    Friend WithEvents grpView As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents ebarMain As Janus.Windows.ExplorerBar.ExplorerBar
    Friend WithEvents optShowReceived As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' These are classic ContextMenu and MenuItem objects rather than ContextMenuStrip items.
    ''' </summary>
    Friend WithEvents cmenuLIOrder As System.Windows.Forms.ContextMenu
    Friend WithEvents mitemLIOrderAddToPO As System.Windows.Forms.MenuItem
    Friend WithEvents mitemLIOrderNewPOPreferred As System.Windows.Forms.MenuItem
    Friend WithEvents mitemLIOrderNewPOAll As System.Windows.Forms.MenuItem
    Friend WithEvents cmenuLIReturn As System.Windows.Forms.ContextMenu
    Friend WithEvents mitemLIReturnCoreReturn As System.Windows.Forms.MenuItem
    Friend WithEvents mitemLIReturnNotOrdered As System.Windows.Forms.MenuItem
    Friend WithEvents mitemLIReturnNotNeeded As System.Windows.Forms.MenuItem
    Friend WithEvents mitemLIReturnDamaged As System.Windows.Forms.MenuItem
    Friend WithEvents mitemLIReturnNotUsed As System.Windows.Forms.MenuItem
    Friend WithEvents mitemLIReturnPoorQuality As System.Windows.Forms.MenuItem
    Friend WithEvents mitemLIReturnPoorFit As System.Windows.Forms.MenuItem
    Friend WithEvents mitemLIReturnIncorrectPart As System.Windows.Forms.MenuItem
    Friend WithEvents cmenuLIReceive As System.Windows.Forms.ContextMenu
    Friend WithEvents mitemLIReceiveNewVIPreferred As System.Windows.Forms.MenuItem
    Friend WithEvents mitemLIReceiveNewVIAll As System.Windows.Forms.MenuItem
    Friend WithEvents optViewMiscs As System.Windows.Forms.RadioButton
    Friend WithEvents mitemAddMiscVendor As System.Windows.Forms.MenuItem
    Friend WithEvents cmenuAddMisc As System.Windows.Forms.ContextMenu
#End Region

#Region " Private Data "
    ' used to keep track of what is currently in use
    ' so it doesn't get changed out from under the editor
    Private strInUseByWhom As String

    ' used to keep track of what is currently being displayed
    ' on the form
    Private mCurrentView As ViewTypes = ViewTypes.None
#End Region

#Region " SettingsFile Implementation "
    ''' <summary>
    ''' The field initializer runs after MyBase.New and before the rest of the constructor, so the
    ''' settings file exists before LoadSettings is called. The path is always next to the
    ''' executable.
    ''' </summary>
    Private mSettingsFile As New EltaLio.Core.Settings.SettingsFile(System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "PartsManagement.xml"))
#End Region

    ''' <summary>
    ''' Declared without an initializer, so it stays Nothing until code elsewhere in the class
    ''' assigns it.
    ''' </summary>
    Private mAllVendors As EltaLio.Core.Library.ProfileList

    Private mPrefVendors As PreferredVendors

End Class
