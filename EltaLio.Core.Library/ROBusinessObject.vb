''' <summary>
''' Base of the read-only report objects (written for this project from its caller ROReportObject):
''' a read-only business object with nothing of its own yet.
''' </summary>
<Serializable()> _
Public MustInherit Class ROBusinessObject
    Inherits CSLA.ReadOnlyBase

End Class
