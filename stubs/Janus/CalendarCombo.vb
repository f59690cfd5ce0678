' Replacement for the Janus CalendarCombo control, written from this project's callers only: a
' DateTimePicker that can also be empty. Value takes a Date or short-date text ("" = no date) and
' gives back the same kind, so it binds to String date properties; Delete clears it.
Namespace Janus.Windows.CalendarCombo
    Public Enum VisualStyle
        Office2003
    End Enum

    ''' <summary>Settings of the drop-down calendar, kept as set.</summary>
    Public Class DropDownCalendar
        Public Property FirstMonth As Date
        Public Property Location As Point
        Public Property Name As String
        Public Property Size As Size
        Public Property TabIndex As Integer
        Public Property VisualStyle As VisualStyle
    End Class

    Public Class CalendarCombo
        Inherits Control

        Private WithEvents mPicker As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Dock = DockStyle.Fill}
        Private mEmpty, mAsText, mSetting As Boolean
        Public Event ValueChanged As EventHandler
        Public ReadOnly Property DropDownCalendar As New DropDownCalendar

        Public Sub New()
            Controls.Add(mPicker)
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(112, 20)
            End Get
        End Property

        Public Property Value As Object
            Get
                If mAsText Then Return Text
                Return If(mEmpty, Nothing, CObj(mPicker.Value.Date))
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is String Then mAsText = True
                If value Is Nothing OrElse IsDBNull(value) OrElse Not IsDate(value) Then SetDate(Nothing) Else SetDate(CDate(value))
            End Set
        End Property

        Public Property BindableValue As Object
            Get
                Return Value
            End Get
            Set(ByVal value As Object)
                Me.Value = value
            End Set
        End Property

        ''' <summary>The date as short-date text, or "" when empty.</summary>
        Public Overrides Property Text As String
            Get
                Return If(mEmpty, "", mPicker.Value.ToShortDateString)
            End Get
            Set(ByVal value As String)
                If IsDate(value) Then SetDate(CDate(value)) Else SetDate(Nothing)
            End Set
        End Property

        Private Sub SetDate(ByVal d As Date?)
            Dim was As String = Text
            mSetting = True
            mEmpty = Not d.HasValue
            If d.HasValue Then mPicker.Value = d.Value
            mPicker.Format = If(mEmpty, DateTimePickerFormat.Custom, DateTimePickerFormat.Short)
            mPicker.CustomFormat = " "
            mSetting = False
            If Text <> was Then Changed()
        End Sub

        Private Sub Changed()
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
            OnTextChanged(EventArgs.Empty)
        End Sub

        Private Sub mPicker_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mPicker.ValueChanged
            If mSetting Then Return
            If mEmpty Then
                mEmpty = False
                mPicker.Format = DateTimePickerFormat.Short
            End If
            Changed()
            WriteBack()
        End Sub

        Private Sub mPicker_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mPicker.KeyDown
            If e.KeyCode <> Keys.Delete Then Return
            SetDate(Nothing)
            WriteBack()
        End Sub

        ''' <summary>Writes a date the user picked to the bound property at once.</summary>
        Private Sub WriteBack()
            For Each b As Binding In DataBindings
                If b.PropertyName = "Value" OrElse b.PropertyName = "Text" Then b.WriteValue()
            Next
        End Sub
    End Class
End Namespace
