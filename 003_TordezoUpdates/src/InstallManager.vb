''' <summary>
''' Manage Installation/UnInstallation of applications
''' </summary>
''' <remarks></remarks>
Public Class InstallManager

    Private m_Installer As MSI.Installer

    ''' <summary>
    ''' Create a new Install Manager Instance
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Me.m_Installer = New MSI.InstallerClass
        Me.m_Installer.UILevel = MSI.MsiUILevel.msiUILevelNone
    End Sub

    Public Function GetProductVersion(ByVal ProductCode As Guid) As Version
        Dim ProductSession As MSI.Session = GetProductSession(GetActualProductCode(ProductCode.ToString("B")))
        If ProductSession Is Nothing Then
            Return Nothing
        End If
        Dim ProductVersion As Version = New Version(ProductSession.ProductProperty("ProductVersion"))
        If ProductSession IsNot Nothing Then
            Runtime.InteropServices.Marshal.ReleaseComObject(ProductSession)
            ProductSession = Nothing
        End If
        Return ProductVersion
    End Function

    ''' <summary>
    ''' Installs a new product onto this computer
    ''' </summary>
    ''' <param name="PackagePath">Full path to the MSI File</param>
    ''' <param name="Reboot">Reboot Required?</param>
    ''' <returns>True if successful, false if failed</returns>
    ''' <remarks>View the Manager.InstallLogFilePath file, creted in the temp folder for more information</remarks>
    Public Shared Function InstallProduct(ByVal PackagePath As String, ByRef Reboot As Boolean) As Boolean
        Return InstallProduct(PackagePath, Reboot, "")
    End Function

    ''' <summary>
    ''' Installs a new product onto this computer
    ''' </summary>
    ''' <param name="PackagePath">Full path to the MSI File</param>
    ''' <param name="Reboot">Reboot Required?</param>
    ''' <param name="PropertyValues">Quoted property values to pass to the MSI on the command line</param>
    ''' <returns>True if successful, false if failed</returns>
    ''' <remarks>View the Manager.InstallLogFilePath file, creted in the temp folder for more information</remarks>
    Public Shared Function InstallProduct(ByVal PackagePath As String, ByRef Reboot As Boolean, ByVal PropertyValues As String) As Boolean
        Return InstallPackage("/i """ & PackagePath & """ /qb-! REBOOT=""ReallySuppress"" " & PropertyValues, Reboot)
    End Function

    ''' <summary>
    ''' Installs a new patch onto this computer
    ''' </summary>
    ''' <param name="PackagePath">Full path to the MSP File</param>
    ''' <param name="Reboot">Reboot Required?</param>
    ''' <returns>True if successful, false if failed</returns>
    ''' <remarks>View the Manager.InstallLogFilePath file, creted in the temp folder for more information</remarks>
    Public Shared Function InstallPatch(ByVal PackagePath As String, ByRef Reboot As Boolean) As Boolean
        Return InstallPatch(PackagePath, Reboot, "")
    End Function

    ''' <summary>
    ''' Installs a new patch onto this computer
    ''' </summary>
    ''' <param name="PackagePath">Full path to the MSP File</param>
    ''' <param name="Reboot">Reboot Required?</param>
    ''' <param name="PropertyValues">Quoted property values to pass to the MSI on the command line</param>
    ''' <returns>True if successful, false if failed</returns>
    ''' <remarks>View the Manager.InstallLogFilePath file, creted in the temp folder for more information</remarks>
    Public Shared Function InstallPatch(ByVal PackagePath As String, ByRef Reboot As Boolean, ByVal PropertyValues As String) As Boolean
        Return InstallPackage("/p """ & PackagePath & """ /qb-! REBOOT=""ReallySuppress"" " & PropertyValues, Reboot)
    End Function

    Public Function UnInstallProduct(ByVal ProductCode As String, ByRef InstallSource As String, ByRef Reboot As Boolean) As Boolean
        Dim ActualProductCode As String = GetActualProductCode(ProductCode)
        Try
            InstallSource = Me.m_Installer.ProductInfo(ActualProductCode, "InstallSource")
        Catch ex As Exception
            InstallSource = ""
        End Try
        Return InstallPackage("/x """ & ActualProductCode & """ /qb-! REBOOT=""ReallySuppress""", Reboot)
    End Function


    ''' <summary>
    ''' Checks to see if a product is installed using the product guid or upgrade code
    ''' </summary>
    ''' <param name="ProductCode">Guid of the product in question</param>
    ''' <returns>True if installed false if not installed or error occured</returns>
    ''' <remarks></remarks>
    Public Function IsProductInstalled(ByVal ProductCode As Guid) As Boolean
        Dim ProductSession As MSI.Session = GetProductSession(GetActualProductCode(ProductCode.ToString("B")))
        If ProductSession Is Nothing Then
            Return False
        End If
        Runtime.InteropServices.Marshal.ReleaseComObject(ProductSession)
        ProductSession = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Checks to see if patch is installed for the specified product
    ''' </summary>
    ''' <param name="ProductCode">The product in question</param>
    ''' <param name="PatchCode">Guid of the patch in question</param>
    ''' <returns>True if patch is installed false otherwise</returns>
    ''' <remarks></remarks>
    Public Function IsPatchInstalled(ByVal ProductCode As Guid, ByVal PatchCode As Guid) As Boolean
        Dim PatchList As MSI.StringList = GetProductPatches(GetActualProductCode(ProductCode.ToString("B")))
        If PatchList Is Nothing Then
            Return False
        End If
        Dim LowerPatchCode As String = PatchCode.ToString("B").ToLower(System.Globalization.CultureInfo.InvariantCulture)
        For Each Patch As String In PatchList
            If Patch.ToLower(System.Globalization.CultureInfo.InvariantCulture).CompareTo(LowerPatchCode) = 0 Then
                Runtime.InteropServices.Marshal.ReleaseComObject(PatchList)
                PatchList = Nothing
                Return True
            End If
        Next
        Runtime.InteropServices.Marshal.ReleaseComObject(PatchList)
        PatchList = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Gets the path to the component for the given product
    ''' </summary>
    ''' <param name="Product">Guid of the product</param>
    ''' <param name="Component">Guid of the component</param>
    ''' <returns>The path to the component is fit exists. Can be an empty string "" if the feature is not installed by not on demand. Null if product/component not found.</returns>
    ''' <remarks></remarks>
    Public Function GetFilePath(ByVal Product As Guid, ByVal Component As Guid) As String
        Dim ProductCode As String = GetActualProductCode(Product.ToString("B"))
        Return Me.m_Installer.ComponentPath(ProductCode, Component.ToString("B"))
    End Function

    Private Shared Function InstallPackage(ByVal Arguments As String, ByRef Reboot As Boolean) As Boolean
        Dim Msiexec As New System.Diagnostics.Process
        Msiexec.StartInfo.FileName = "msiexec.exe"
        Msiexec.StartInfo.Arguments = String.Format("{0} /l*! ""{1}""", Arguments, Updates.Manager.InstallLogFilePath)
        Msiexec.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        Msiexec.EnableRaisingEvents = True
        If Msiexec.Start() Then
            Msiexec.WaitForExit()
            Dim Result As Integer = Msiexec.ExitCode
            Msiexec.Close()
            Select Case Result
                Case 0
                    Return True
                Case 3010, 3010 And &HFF ' a Unix exit status keeps the low 8 bits
                    Reboot = True
                    Return True
                Case Else
                    Updates.Manager.Trace(String.Format("msiexec.exe exited with code {0}", Result), "InstallManager.InstallPackage", False, False)
                    Return False
            End Select
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns an MSI session for the given product
    ''' </summary>
    ''' <param name="ProductCode">String formatted guid of the product code</param>
    ''' <returns>MSI Session or Nothing If error</returns>
    ''' <remarks>Caller is responsible for releasing this Object</remarks>
    Private Function GetProductSession(ByVal ProductCode As String) As MSI.Session
        Try
            Return Me.m_Installer.OpenProduct(ProductCode)
        Catch ex As Exception
            Updates.Manager.Trace(ex.ToString, "InstallManager.GetProductSession", False, False)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns a list of Patch codes for the given product
    ''' </summary>
    ''' <param name="ProductCode">String formatted guid of the product code</param>
    ''' <returns>List of strings or Nothing if error</returns>
    ''' <remarks>Caller is responsible for releasing this Object</remarks>
    Private Function GetProductPatches(ByVal ProductCode As String) As MSI.StringList
        Try
            Return Me.m_Installer.Patches(ProductCode)
        Catch ex As Exception
            Updates.Manager.Trace(ex.ToString, "InstallManager.GetProductPatches", False, False)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns a list of product IDs for the given upgrade code
    ''' </summary>
    ''' <param name="UpgradeCode">String Formatted guid of the upgrade code</param>
    ''' <returns>List of strings or Nothing if error</returns>
    ''' <remarks>Caller is responsible for releasing this Object</remarks>
    Private Function GetRelatedProducts(ByVal UpgradeCode As String) As MSI.StringList
        Try
            Return Me.m_Installer.RelatedProducts(UpgradeCode)
        Catch ex As Exception
            Updates.Manager.Trace(ex.ToString, "InstallManager.IsUpgradeCodePresent", False, False)
            Return Nothing
        End Try
    End Function

    Private Function GetActualProductCode(ByVal ProductCode As String) As String
        Dim ProductSession As MSI.Session = Nothing
        Try
            ProductSession = Me.m_Installer.OpenProduct(ProductCode)
        Catch ex As Exception
        End Try
        If ProductSession Is Nothing Then
            Dim RelatedProducts As MSI.StringList = Me.GetRelatedProducts(ProductCode)
            If RelatedProducts IsNot Nothing AndAlso RelatedProducts.Count > 0 Then
                Return RelatedProducts.Item(0)
            Else
                Return ""
            End If
        Else
            Runtime.InteropServices.Marshal.ReleaseComObject(ProductSession)
            ProductSession = Nothing
            Return ProductCode
        End If
    End Function

End Class
