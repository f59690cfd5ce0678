' Helpers that bind a control property to a data source member. Any earlier binding on that
' property is replaced first, so a form can rebind repeatedly.
Imports System.Windows.Forms

Friend Module Utility

    Public Sub BindField( _
        ByVal control As Control, ByVal propertyName As String, _
        ByVal dataSource As Object, ByVal dataMember As String)

        BindFieldToControl(control, propertyName, dataSource, dataMember)
    End Sub

    Public Sub BindField( _
        ByVal control As Control, _
        ByVal dataSource As Object, ByVal dataMember As String)

        ' This overload binds the control's Text property.
        BindFieldToControl(control, "Text", dataSource, dataMember)
    End Sub

    Private Sub BindFieldToControl( _
        ByVal control As Control, ByVal propertyName As String, _
        ByVal dataSource As Object, ByVal dataMember As String)

        ' DataBindings.Add throws when the property is already bound, so old bindings are removed
        ' first.
        RemoveBindingToControl(control, propertyName, dataSource, dataMember)
        control.DataBindings.Add(propertyName, dataSource, dataMember)
    End Sub

    Public Sub RemoveBindingToControl( _
        ByVal control As Control, ByVal propertyName As String, _
        ByVal dataSource As Object, ByVal dataMember As String)

        Dim dataBinding As Binding

        ' Walks backwards so that removing an entry doesn't shift the ones not yet checked.
        ' Matching is by property name alone, and dataSource and dataMember are not compared.
        For i As Integer = control.DataBindings.Count - 1 To 0 Step -1
            dataBinding = control.DataBindings(i)
            If dataBinding.PropertyName = propertyName Then
                control.DataBindings.Remove(dataBinding)
            End If
        Next
    End Sub

End Module
