' Stand-in for the Windows Installer automation interop (Installer, InstallerClass, Session, StringList,
' MsiUILevel): the members the updater calls, answered from the product store that msiexec.exe writes.
' Session and StringList reach the caller as COM wrappers, so Marshal.ReleaseComObject accepts them.

Public Enum MsiUILevel
    msiUILevelNoChange = 0
    msiUILevelDefault = 1
    msiUILevelNone = 2
    msiUILevelBasic = 3
    msiUILevelReduced = 4
    msiUILevelFull = 5
End Enum

Public Interface Installer
    Property UILevel() As MsiUILevel
    Function OpenProduct(ByVal ProductCode As String) As Session
    ReadOnly Property ProductInfo(ByVal Product As String, ByVal Attribute As String) As String
    ReadOnly Property ComponentPath(ByVal Product As String, ByVal Component As String) As String
    ReadOnly Property Patches(ByVal Product As String) As StringList
    ReadOnly Property RelatedProducts(ByVal UpgradeCode As String) As StringList
End Interface

<ComImport(), Guid("ADECFE71-22DC-4F75-86D7-C7D0DB4DCD63"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
Public Interface Session
    ReadOnly Property ProductProperty(ByVal Name As String) As String
End Interface

<ComImport(), Guid("866985E9-8484-4500-8FF4-77EF5D6E07DF"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
Public Interface StringList
    Inherits IEnumerable
    <DispId(-4)> Shadows Function GetEnumerator() As IEnumerator
    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal Index As Integer) As String
End Interface

Public Class InstallerClass
    Implements Installer

    Private Const ERROR_UNKNOWN_PRODUCT As Integer = &H80070645
    Private m_UILevel As MsiUILevel = MsiUILevel.msiUILevelDefault

    Public Property UILevel() As MsiUILevel Implements Installer.UILevel
        Get
            Return m_UILevel
        End Get
        Set(ByVal Value As MsiUILevel)
            ' The level is only stored here, and no member of this stub reads it, whereas Windows
            ' Installer applies it to the installations it starts afterwards.
            m_UILevel = Value
        End Set
    End Property

    Public Function OpenProduct(ByVal ProductCode As String) As Session Implements Installer.OpenProduct
        Return ComWrapper.Wrap(Of Session)(New ProductSession(FindProduct(ProductCode)))
    End Function

    Public ReadOnly Property ProductInfo(ByVal Product As String, ByVal Attribute As String) As String Implements Installer.ProductInfo
        Get
            Dim P As XmlElement = FindProduct(Product)
            Select Case Attribute
                Case "VersionString"
                    Return P.GetAttribute("Version")
                Case "ProductName", "InstalledProductName"
                    Return P.GetAttribute("Name")
                Case Else
                    ' An attribute that the product element lacks gives an empty string in this
                    ' stub, whereas Windows Installer raises an error for an unknown property
                    ' name.
                    Return P.GetAttribute(Attribute)
            End Select
        End Get
    End Property

    Public ReadOnly Property ComponentPath(ByVal Product As String, ByVal Component As String) As String Implements Installer.ComponentPath
        Get
            Dim P As XmlElement = ProductStore.Load().FindProduct(Product)
            If P IsNot Nothing Then
                For Each C As XmlElement In P.SelectNodes("Component")
                    If String.Compare(C.GetAttribute("Code"), Component, True) = 0 Then
                        Return C.GetAttribute("Path")
                    End If
                Next
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property Patches(ByVal Product As String) As StringList Implements Installer.Patches
        Get
            Dim Codes As New List(Of String)
            For Each Patch As XmlElement In FindProduct(Product).SelectNodes("Patch")
                Codes.Add(Patch.GetAttribute("Code"))
            Next
            Return ComWrapper.Wrap(Of StringList)(New CodeList(Codes))
        End Get
    End Property

    Public ReadOnly Property RelatedProducts(ByVal UpgradeCode As String) As StringList Implements Installer.RelatedProducts
        Get
            Dim Codes As New List(Of String)
            For Each P As XmlElement In ProductStore.Load().Products
                If String.Compare(P.GetAttribute("UpgradeCode"), UpgradeCode, True) = 0 Then
                    Codes.Add(P.GetAttribute("Code"))
                End If
            Next
            Return ComWrapper.Wrap(Of StringList)(New CodeList(Codes))
        End Get
    End Property

    Private Shared Function FindProduct(ByVal ProductCode As String) As XmlElement
        Dim P As XmlElement = ProductStore.Load().FindProduct(ProductCode)
        If P Is Nothing Then
            Throw New COMException("Unknown product " & ProductCode, ERROR_UNKNOWN_PRODUCT)
        End If
        Return P
    End Function

End Class

<ComVisible(True), ClassInterface(ClassInterfaceType.None)>
Public Class ProductSession
    Implements Session

    Private ReadOnly m_Product As XmlElement

    Friend Sub New(ByVal Product As XmlElement)
        m_Product = Product
    End Sub

    Public ReadOnly Property ProductProperty(ByVal Name As String) As String Implements Session.ProductProperty
        Get
            Select Case Name
                Case "ProductVersion"
                    Return m_Product.GetAttribute("Version")
                Case "ProductCode"
                    Return m_Product.GetAttribute("Code")
                Case "ProductName"
                    Return m_Product.GetAttribute("Name")
                Case Else
                    Return m_Product.GetAttribute(Name)
            End Select
        End Get
    End Property

End Class

<ComVisible(True), ClassInterface(ClassInterfaceType.None)>
Public Class CodeList
    Implements StringList

    Private ReadOnly m_Items As List(Of String)

    Friend Sub New(ByVal Items As List(Of String))
        m_Items = Items
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements StringList.GetEnumerator, IEnumerable.GetEnumerator
        Return m_Items.GetEnumerator()
    End Function

    Public ReadOnly Property Count() As Integer Implements StringList.Count
        Get
            Return m_Items.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As String Implements StringList.Item
        Get
            Return m_Items(Index)
        End Get
    End Property

End Class

''' <summary>
''' Hands a managed object out as a COM wrapper around its own COM callable wrapper.
''' </summary>
Friend Module ComWrapper

    Friend Function Wrap(Of T)(ByVal Instance As T) As T
        Dim Unknown As IntPtr = Marshal.GetComInterfaceForObject(Instance, GetType(T))
        Try
            Return CType(Marshal.GetTypedObjectForIUnknown(Unknown, GetType(ComObject)), T)
        Finally
            Marshal.Release(Unknown)
        End Try
    End Function

End Module

<ComImport(), Guid("369E8F7E-AB3F-40CB-82DC-871713D18362")>
Friend Class ComObject
End Class
