' Lets each form carry a CSLA business object and an on/off switch that makes F4 show that
' object's broken rules. FormProvider keeps one FormInfo per form in a hashtable, created on the
' first Set, attach or detach call and reused after that. Turning ExtendControl on hooks the
' form's KeyDown and forces KeyPreview on, after saving the form's earlier KeyPreview. Turning it
' off unhooks the handler and restores that saved value. On F4 the handler looks up the form's
' BusinessObject and passes its broken rules to an ErrorsDisplay dialog.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Collections
Imports CSLA

''' <summary>
''' The designer reaches these properties through the GetBusinessObject/SetBusinessObject and
''' GetExtendControl/SetExtendControl pairs, which it matches by name.
''' </summary>
<ProvideProperty("BusinessObject", GetType(System.Windows.Forms.Form))> _
<ProvideProperty("ExtendControl", GetType(System.Windows.Forms.Form))> _
Public Class FormProvider
    Inherits System.ComponentModel.Component
    Implements System.ComponentModel.IExtenderProvider

#Region " Class Level Variables "
    ''' <summary>
    ''' Maps each extended Form to its FormInfo. A form is added only by a Set call or by attach or
    ''' detach, and no entry is ever removed here.
    ''' </summary>
    Private m_Extendees As Hashtable
#End Region

#Region " Private class "
    Private Class FormInfo
        Public BusinessObject As BusinessBase
        Public AreEventsWired As Boolean = False
        ''' <summary>
        ''' Holds the form's own KeyPreview as it was before attaching, so that detaching can put it
        ''' back.
        ''' </summary>
        Public KeyPreview As Boolean = False
    End Class
#End Region

#Region " Constructors "
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Runs the parameterless constructor first, so the hashtable exists before the container
        ' takes this component and later disposes it.
        MyClass.New()

        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        '    This call is required by the Windows.Forms Component Designer.
        InitializeComponent()

        '    Instantiate the hashtable that will contain all the controls
        '    being extended.
        m_Extendees = New Hashtable
    End Sub
#End Region

#Region " Component Designer generated code "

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

    '    NOTE: The following procedure is required by the Component Designer
    '''    It can be modified using the Component Designer.  Do not modify it
    '''    using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

#End Region

#Region " Supporting Procedures and Functions "
    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements System.ComponentModel.IExtenderProvider.CanExtend
        '    Type cast to Form for now.
        If TypeOf extendee Is Form Then
            Return True
        End If

        Return False
    End Function
#End Region

#Region " BusinessObject property "
    Public Function GetBusinessObject(ByVal ctrl As Control) As BusinessBase
        ' A control that is not a Form throws InvalidCastException here, and a form that was never
        ' set returns Nothing.
        Dim frm As Form = CType(ctrl, System.Windows.Forms.Form)

        If m_Extendees.ContainsKey(frm) Then
            Dim info As FormInfo
            info = CType(m_Extendees(frm), FormInfo)

            Return info.BusinessObject
        End If

        Return Nothing
    End Function

    Public Sub SetBusinessObject(ByVal ctrl As System.Windows.Forms.Control, ByVal value As BusinessBase)
        Dim frm As Form = CType(ctrl, System.Windows.Forms.Form)
        Dim info As FormInfo

        If m_Extendees.ContainsKey(frm) Then
            info = CType(m_Extendees(frm), FormInfo)
        Else
            info = New FormInfo
        End If

        info.BusinessObject = value

        If Not (m_Extendees.ContainsKey(frm)) Then
            m_Extendees(frm) = info
        End If
    End Sub

#End Region

#Region " ExtendControl property "
    Public Function GetExtendControl(ByVal ctrl As Control) As Boolean
        Dim frm As Form = CType(ctrl, System.Windows.Forms.Form)

        If m_Extendees.ContainsKey(frm) Then
            Dim info As FormInfo
            info = CType(m_Extendees(frm), FormInfo)

            ' Reports the real wiring state, so the designer value follows whatever AttachEvents
            ' or DetachEvents last did.
            Return info.AreEventsWired
        End If

        Return False
    End Function

    Public Sub SetExtendControl(ByVal ctrl As Control, ByVal value As Boolean)
        Dim frm As Form = CType(ctrl, System.Windows.Forms.Form)
        Dim info As FormInfo

        If m_Extendees.ContainsKey(frm) Then
            info = CType(m_Extendees(frm), FormInfo)
        Else
            info = New FormInfo
        End If

        If Not info.AreEventsWired Then
            ' This records KeyPreview before AttachEvents forces it to True, only while the
            ' handler is not attached.
            info.KeyPreview = frm.KeyPreview
        End If

        If Not m_Extendees.ContainsKey(frm) Then
            m_Extendees(frm) = info
        End If

        ' Example: with a form whose KeyPreview is False, setting True saves False and forces
        ' True. Setting True again keeps the saved False, and setting False gives the form back
        ' False.
        If value Then
            AttachEvents(ctrl)
        Else
            DetachEvents(ctrl)
        End If
    End Sub

    Private Sub DetachEvents(ByVal control As Control)
        Dim frm As Form = CType(control, Form)

        Dim info As FormInfo
        If m_Extendees.ContainsKey(frm) Then
            info = CType(m_Extendees(frm), FormInfo)
        Else
            info = New FormInfo
        End If

        ' Only a wired form is changed, so detaching a form that was never attached leaves its
        ' KeyPreview alone.
        If info.AreEventsWired = True Then
            RemoveHandler frm.KeyDown, AddressOf Me.Form_KeyDown
            frm.KeyPreview = info.KeyPreview

            info.AreEventsWired = False
        End If

        If Not m_Extendees.ContainsKey(frm) Then
            m_Extendees(frm) = info
        End If
    End Sub

    Private Sub AttachEvents(ByVal control As Control)
        Dim frm As Form = CType(control, Form)

        Dim info As FormInfo
        If m_Extendees.ContainsKey(frm) Then
            info = CType(m_Extendees(frm), FormInfo)
        Else
            info = New FormInfo
        End If

        ' The handler is added only when it is not attached yet.
        If info.AreEventsWired = False Then
            AddHandler frm.KeyDown, AddressOf Me.Form_KeyDown
            info.AreEventsWired = True
            ' KeyPreview lets the form see F4 before the focused child control does.
            frm.KeyPreview = True
        End If

        If Not m_Extendees.ContainsKey(frm) Then
            m_Extendees(frm) = info
        End If
    End Sub

#End Region

#Region " Event Handlers "

    Public Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        Dim frm As Form = CType(sender, Form)
        Dim info As FormInfo
        If m_Extendees.ContainsKey(frm) Then
            info = CType(m_Extendees(frm), FormInfo)
        Else
            ' A form missing from the table gets a blank FormInfo, whose BusinessObject is
            ' Nothing, so F4 shows nothing.
            info = New FormInfo
        End If

        ' KeyData includes the modifier keys, so only a plain F4 matches, and Shift+F4 or Ctrl+F4
        ' pass through.
        If e.KeyData = Keys.F4 Then
            ' The key is consumed even when the form has no business object.
            e.Handled = True

            '        If there's a reference to an instance of the Business Layer
            '        object, then show the broken rules collection
            If Not info.BusinessObject Is Nothing Then
                Dim errsDisplay As ErrorsDisplay = New ErrorsDisplay()
                errsDisplay.ShowDialog(info.BusinessObject.GetBrokenRulesCollection())
            End If
        End If

    End Sub

#End Region

End Class
