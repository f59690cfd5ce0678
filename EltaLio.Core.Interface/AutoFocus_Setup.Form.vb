Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports EltaLio.Core.DataAccess
Imports EltaLio.Core.Settings
Imports EltaLio.Core.Library
Imports EltaLio.Core.[Interface].AutoFocus_Utilities
Imports Janus.Windows.TimeLine

Partial Public Class AutoFocus_Setup : Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
