' Stand-in for msiexec.exe: /i <package>, /p <package> and /x <product code>, with /q.. and /l*[!] <log>
' and NAME=value properties (INSTALLDIR or TARGETDIR places a product's files). Packages are plain XML
' files (as in stubs/Updates/Windows/sample-packages); the result goes into the product store
' that the MSI stand-in reads, and the exit code is the one the package names (0, 3010 or a failure).
Imports MSI

Module Program

    Private Const ERROR_UNKNOWN_PRODUCT As Integer = 1605
    Private Const ERROR_INVALID_COMMAND_LINE As Integer = 1639
    Private Const ERROR_INSTALL_PACKAGE_OPEN_FAILED As Integer = 1619
    Private Const ERROR_INSTALL_PACKAGE_INVALID As Integer = 1620
    Private Const ERROR_PATCH_TARGET_NOT_FOUND As Integer = 1642

    Private m_Log As String

    Function Main(ByVal Args As String()) As Integer
        Dim Action As String = ""
        Dim Target As String = ""
        Dim Properties As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim I As Integer = 0
        While I < Args.Length
            Dim A As String = Args(I)
            ' The /q switches, and any other option not handled below, are skipped without effect,
            ' whereas msiexec uses /q to set the user interface level.
            If A.StartsWith("/") AndAlso I + 1 < Args.Length AndAlso (String.Compare(A, "/i", True) = 0 OrElse String.Compare(A, "/p", True) = 0 OrElse String.Compare(A, "/x", True) = 0) Then
                Action = A.Substring(1).ToLowerInvariant()
                I += 1
                Target = Args(I)
            ElseIf A.StartsWith("/l", StringComparison.OrdinalIgnoreCase) AndAlso I + 1 < Args.Length Then
                I += 1
                m_Log = Args(I)
            ElseIf A.Contains("=") AndAlso Not A.StartsWith("/") Then
                Properties(A.Substring(0, A.IndexOf("="c))) = A.Substring(A.IndexOf("="c) + 1).Trim(""""c)
            End If
            I += 1
        End While
        Log("msiexec " & String.Join(" ", Args))
        If Action = "" Then
            Return Finish(ERROR_INVALID_COMMAND_LINE)
        End If
        Try
            Dim Store As ProductStore = ProductStore.Load()
            Dim Result As Integer
            If Action = "x" Then
                Result = Uninstall(Store, Target)
            Else
                Result = Apply(Store, Action, Target, Properties)
            End If
            If Result = 0 OrElse Result = 3010 Then
                Store.Save()
            End If
            Return Finish(Result)
        Catch ex As Exception
            Log(ex.ToString())
            Return Finish(1603)
        End Try
    End Function

    Private Function Apply(ByVal Store As ProductStore, ByVal Action As String, ByVal PackagePath As String, ByVal Properties As Dictionary(Of String, String)) As Integer
        If Not File.Exists(PackagePath) Then
            Log("Package not found: " & PackagePath)
            Return ERROR_INSTALL_PACKAGE_OPEN_FAILED
        End If
        Dim Package As New XmlDocument()
        Try
            Package.Load(PackagePath)
        Catch ex As XmlException
            Log("Package is not readable: " & ex.Message)
            Return ERROR_INSTALL_PACKAGE_INVALID
        End Try
        Dim Root As XmlElement = Package.DocumentElement
        If (Action = "i") <> (Root.Name = "Package") OrElse (Action = "p") <> (Root.Name = "Patch") Then
            Log("Package kind " & Root.Name & " does not fit /" & Action)
            Return ERROR_INSTALL_PACKAGE_INVALID
        End If
        Dim ExitCode As Integer = 0
        If Root.HasAttribute("ExitCode") Then
            ExitCode = Integer.Parse(Root.GetAttribute("ExitCode"))
        End If
        If ExitCode <> 0 AndAlso ExitCode <> 3010 Then
            Log("Package fails with " & ExitCode)
            Return ExitCode
        End If

        Dim Product As XmlElement
        Dim Folder As String = Nothing
        If Action = "i" Then
            Product = Store.AddProduct(Root.GetAttribute("ProductCode"))
            For Each Name As String In New String() {"UpgradeCode", "Name", "Version"}
                Product.SetAttribute(Name, Root.GetAttribute(Name))
            Next
            Product.SetAttribute("InstallSource", Path.GetDirectoryName(Path.GetFullPath(PackagePath)) & Path.DirectorySeparatorChar)
            If Not Properties.TryGetValue("INSTALLDIR", Folder) AndAlso Not Properties.TryGetValue("TARGETDIR", Folder) Then
                Folder = Path.Combine(Path.Combine(ProductStore.Folder, "Program Files"), Root.GetAttribute("Name"))
            End If
            Product.SetAttribute("InstallLocation", Folder)
            Log("Installing " & Root.GetAttribute("Name") & " " & Root.GetAttribute("Version") & " into " & Folder)
        Else
            Product = Store.FindProduct(Root.GetAttribute("ProductCode"))
            If Product Is Nothing Then
                Log("Patch target not installed: " & Root.GetAttribute("ProductCode"))
                Return ERROR_PATCH_TARGET_NOT_FOUND
            End If
            Folder = Product.GetAttribute("InstallLocation")
            If Root.HasAttribute("Version") Then
                Product.SetAttribute("Version", Root.GetAttribute("Version"))
            End If
            Dim Patch As XmlElement = Product.OwnerDocument.CreateElement("Patch")
            Patch.SetAttribute("Code", Root.GetAttribute("PatchCode"))
            Product.AppendChild(Patch)
            Log("Patching " & Product.GetAttribute("Name") & " with " & Root.GetAttribute("PatchCode"))
        End If

        Directory.CreateDirectory(Folder)
        For Each F As XmlElement In Root.SelectNodes("File")
            Dim FileName As String = Path.Combine(Folder, F.GetAttribute("Name"))
            File.WriteAllText(FileName, F.InnerText)
            If F.GetAttribute("Executable") = "true" Then
                Chmod(FileName)
            End If
            Dim Component As XmlElement = Nothing
            For Each C As XmlElement In Product.SelectNodes("Component")
                If String.Compare(C.GetAttribute("Code"), F.GetAttribute("Component"), True) = 0 Then
                    Component = C
                End If
            Next
            If Component Is Nothing Then
                Component = Product.OwnerDocument.CreateElement("Component")
                Component.SetAttribute("Code", F.GetAttribute("Component"))
                Product.AppendChild(Component)
            End If
            Component.SetAttribute("Path", FileName)
            Log("File " & FileName)
        Next
        Return ExitCode
    End Function

    Private Function Uninstall(ByVal Store As ProductStore, ByVal ProductCode As String) As Integer
        ' Only a product code is accepted here, so a package path matches no product and gives
        ' 1605; msiexec also accepts a package path for /x.
        Dim Product As XmlElement = Store.FindProduct(ProductCode)
        If Product Is Nothing Then
            Log("Product not installed: " & ProductCode)
            Return ERROR_UNKNOWN_PRODUCT
        End If
        For Each C As XmlElement In Product.SelectNodes("Component")
            If File.Exists(C.GetAttribute("Path")) Then
                File.Delete(C.GetAttribute("Path"))
            End If
        Next
        Dim Folder As String = Product.GetAttribute("InstallLocation")
        If Directory.Exists(Folder) AndAlso Directory.GetFileSystemEntries(Folder).Length = 0 Then
            Directory.Delete(Folder)
        End If
        Product.ParentNode.RemoveChild(Product)
        Log("Removed " & Product.GetAttribute("Name") & " " & Product.GetAttribute("Version"))
        Return 0
    End Function

    Private Sub Chmod(ByVal FileName As String)
        Try
            Process.Start(New ProcessStartInfo("chmod", "+x """ & FileName & """") With {.UseShellExecute = False}).WaitForExit()
        Catch ex As Exception
            Log("chmod: " & ex.Message)
        End Try
    End Sub

    Private Function Finish(ByVal ExitCode As Integer) As Integer
        Log("Exit code " & ExitCode)
        Return ExitCode
    End Function

    Private Sub Log(ByVal Text As String)
        If Not String.IsNullOrEmpty(m_Log) Then
            Try
                ' Every run appends to the log, whereas msiexec overwrites an existing log unless
                ' the mode includes +.
                File.AppendAllText(m_Log, DateTime.Now.ToString("s") & " " & Text & Environment.NewLine)
            Catch ex As IOException
            End Try
        End If
    End Sub

End Module
