' Stand-in for the Windows Installer's record of installed products: an XML file (products.xml) in the
' folder named by TORDEZO_MSI_STORE, by default "<ApplicationData>/Windows Installer". Read by
' InstallerClass, written by the msiexec.exe stand-in.
Imports System.IO

Public Class ProductStore

    Public Const StoreVariable As String = "TORDEZO_MSI_STORE"

    Private ReadOnly m_Document As New XmlDocument()

    Public Shared ReadOnly Property Folder() As String
        Get
            Dim Value As String = Environment.GetEnvironmentVariable(StoreVariable)
            If String.IsNullOrEmpty(Value) Then
                ' Unlike Windows Installer, which keeps its record of installed products in the
                ' registry, this stub reads and writes only products.xml in this folder. A product
                ' installed by the real Windows Installer is therefore never seen here.
                Value = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Windows Installer")
            End If
            Return Value
        End Get
    End Property

    Public Shared ReadOnly Property FileName() As String
        Get
            Return Path.Combine(Folder, "products.xml")
        End Get
    End Property

    Public Shared Function Load() As ProductStore
        Dim Store As New ProductStore()
        If File.Exists(FileName) Then
            Store.m_Document.Load(FileName)
        Else
            Store.m_Document.AppendChild(Store.m_Document.CreateElement("Installer"))
        End If
        Return Store
    End Function

    Public Sub Save()
        Directory.CreateDirectory(Folder)
        m_Document.Save(FileName)
    End Sub

    Public ReadOnly Property Products() As XmlNodeList
        Get
            Return m_Document.DocumentElement.SelectNodes("Product")
        End Get
    End Property

    Public Function FindProduct(ByVal ProductCode As String) As XmlElement
        For Each P As XmlElement In Products
            If String.Compare(P.GetAttribute("Code"), ProductCode, True) = 0 Then
                Return P
            End If
        Next
        Return Nothing
    End Function

    Public Function AddProduct(ByVal ProductCode As String) As XmlElement
        Dim P As XmlElement = FindProduct(ProductCode)
        If P IsNot Nothing Then
            P.ParentNode.RemoveChild(P)
        End If
        P = m_Document.CreateElement("Product")
        P.SetAttribute("Code", ProductCode)
        m_Document.DocumentElement.AppendChild(P)
        Return P
    End Function

End Class
