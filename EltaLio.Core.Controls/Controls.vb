' EltaLio.Core.Controls input controls, written for this project from its callers
' (UnprintedDocuments, ROReportObject, the report window Base) on the WinForms controls.

Public Class Label
    Inherits System.Windows.Forms.Label
End Class

Public Class ComboBox
    Inherits System.Windows.Forms.ComboBox
End Class

''' <summary>The strip of a report window that holds the report's parameters.</summary>
Public Class ParameterPanel
    Inherits Panel
End Class

''' <summary>A date picker that designer code can bracket with BeginInit/EndInit.</summary>
Public Class DateTimePicker
    Inherits System.Windows.Forms.DateTimePicker
    Implements System.ComponentModel.ISupportInitialize

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
End Class
