' Keeps string settings as add elements with key and value attributes under
' configuration/appSettings in an XML file. The constructor writes that empty skeleton to disk if
' the file is missing, then loads it into an in-memory document. GetSetting and SetSetting read
' and edit only that document, so changes reach disk only when SaveSettings rewrites the whole
' file.
Imports System.Xml


Public Class SettingsFile
    Private mXMLFile As XmlDocument
    Private mXMLFileName As String

    Private Const D_CONFIGURATION As String = "configuration"
    Private Const D_APPSETTINGS As String = "appSettings"

    Public Sub New(ByVal XMLFile As String)
        mXMLFileName = XMLFile

        mXMLFile = New XmlDocument
        ' With no resolver, external resources such as DTDs are not fetched while the file loads.
        mXMLFile.XmlResolver = Nothing
        'create if not created'
        If IO.File.Exists(XMLFile) = False Then
            Dim declaration As XmlDeclaration
            declaration = mXMLFile.CreateXmlDeclaration("1.0", "utf-8", "yes")

            mXMLFile.AppendChild(declaration)
            Dim xmlnode As Xml.XmlElement
            xmlnode = mXMLFile.CreateElement("configuration")
            mXMLFile.AppendChild(xmlnode)

            xmlnode = mXMLFile.CreateElement("appSettings")
            mXMLFile.Item(D_CONFIGURATION).AppendChild(xmlnode)

            mXMLFile.Save(XMLFile)
        End If
        mXMLFile.Load(XMLFile)
    End Sub

    Public Function GetSetting(ByVal key As String, Optional ByVal strDefault As String = "") As String
        Dim ret As String = strDefault
        For Each ele As XmlNode In mXMLFile.Item(D_CONFIGURATION).Item(D_APPSETTINGS)
            If (ele.Name = "add") Then
                ' Keys match case-insensitively, so asking for "Theme" finds key="theme". The
                ' first matching add element wins; if none matches, strDefault is returned.
                If (ele.Attributes.GetNamedItem("key").Value.ToLower = key.ToLower) Then
                    ret = ele.Attributes.GetNamedItem("value").Value
                    Exit For
                End If
            End If
        Next
        Return ret
    End Function

    Public Sub SetSetting(ByVal Key As String, ByVal Value As String)
        Dim found As Boolean = False
        For Each ele As XmlNode In mXMLFile.Item(D_CONFIGURATION).Item(D_APPSETTINGS)
            If (ele.Name = "add") Then
                If (ele.Attributes.GetNamedItem("key").Value.ToLower = Key.ToLower) Then
                    ' Only the in-memory node changes here; SaveSettings must follow to persist
                    ' it.
                    ele.Attributes.GetNamedItem("value").Value = Value
                    found = True
                    Exit For
                End If
            End If
        Next

        If found = False Then
            Dim newsetting As Xml.XmlElement
            newsetting = mXMLFile.CreateElement("add")
            ' A new entry keeps the caller's casing for the key and goes after any existing
            ' entries.
            newsetting.SetAttribute("key", Key)
            newsetting.SetAttribute("value", Value)

            mXMLFile.Item(D_CONFIGURATION).Item(D_APPSETTINGS).AppendChild(newsetting)
        End If
    End Sub

    Public Sub SaveSettings()
        If IO.File.Exists(mXMLFileName) Then
            IO.File.Delete(mXMLFileName)
        End If
        'save it'
        mXMLFile.Save(mXMLFileName)
    End Sub
End Class
