Imports System.IO
Imports System.Xml

Partial Public Class UpdateItem

    ''' <summary>
    ''' Reads the update from its element (one attribute per property, as the update service
    ''' sends it), then the DownloadID that SaveDownloadID stored in DataPath\{ID}.xml.
    ''' </summary>
    Private Sub Initialize(ByVal Element As XmlElement)
        ' ReadGuid turns a missing or empty attribute into Guid.Empty, so absent codes are
        ' allowed, while text that is not a GUID makes the Guid constructor throw FormatException.
        m_ID = ReadGuid(Element, "ID")
        m_ProductID = ReadGuid(Element, "ProductID")
        m_MSIProductCode = ReadGuid(Element, "MSIProductCode")
        m_MSIPatchCode = ReadGuid(Element, "MSIPatchCode")
        m_MSIExeComponentCode = ReadGuid(Element, "MSIExeComponentCode")
        ' An empty Version attribute leaves m_Version unset, and malformed text makes the Version
        ' constructor throw.
        If Element.GetAttribute("Version") <> String.Empty Then
            m_Version = New Version(Element.GetAttribute("Version"))
        End If
        ' XmlElement.GetAttribute returns an empty string for a missing attribute, so these fields
        ' are never Nothing afterwards.
        m_DependencyVersion = Element.GetAttribute("DependencyVersion")
        m_Description = Element.GetAttribute("Description")
        m_Location = Element.GetAttribute("Location")
        m_Properties = Element.GetAttribute("Properties")
        m_Processes = Element.GetAttribute("Processes")
        m_Details = Element.GetAttribute("Details")

        ' The "B" format gives the GUID in braces, so the file is named {ID}.xml, and when that
        ' file is absent m_DownloadID stays unset.
        Dim ItemFile As String = Path.Combine(Updates.Manager.DataPath, m_ID.ToString("B") + ".xml")
        If File.Exists(ItemFile) Then
            Dim Document As New XmlDocument()
            Document.Load(ItemFile)
            m_DownloadID = ReadGuid(Document.DocumentElement, "DownloadID")
        End If
    End Sub

    Private Shared Function ReadGuid(ByVal Element As XmlElement, ByVal Name As String) As Guid
        If Element.GetAttribute(Name) = String.Empty Then
            Return Guid.Empty
        End If
        Return New Guid(Element.GetAttribute(Name))
    End Function

End Class
