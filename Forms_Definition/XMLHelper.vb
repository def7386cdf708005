Imports System.Xml

''' <summary>
''' Reads and writes one attribute of the node found at an XPath in an XML settings file
''' (ConfigSettings.xml, e.g. /userSettings/FloatingLicenseApp/UseFloatingLicense, attribute value).
''' A missing file or unreadable XML throws; the callers handle it.
''' </summary>
Module XMLHelper

    ''' <summary>
    ''' Returns the attribute's text, or "" when the node or the attribute is absent.
    ''' </summary>
    Public Function Read_XML_Value(path As String, xpath As String, attribute As String) As String
        Dim doc As New XmlDocument()
        doc.Load(path)
        Dim node As XmlNode = doc.SelectSingleNode(xpath)
        If node Is Nothing OrElse node.Attributes(attribute) Is Nothing Then Return ""
        Return node.Attributes(attribute).Value
    End Function

    ''' <summary>
    ''' Sets the attribute on the node and saves the file. Nothing is written when the node is absent.
    ''' </summary>
    Public Sub Write_XML_Value(path As String, xpath As String, attribute As String, value As String)
        Dim doc As New XmlDocument()
        doc.Load(path)
        Dim node As XmlElement = TryCast(doc.SelectSingleNode(xpath), XmlElement)
        If node Is Nothing Then Return
        node.SetAttribute(attribute, value)
        doc.Save(path)
    End Sub

End Module
