' Stand-in for the maker's UpgradableFeatures web service (SOAP 1.1, namespace http://tempuri.org/),
' which MorePower's Manager asks for the price of an upgrade (com/tordezo/www/Reference.vb). It
' answers GetUpgradeInfos(CustID, data) on 127.0.0.1 from a price list file (PriceList.xml beside
' the program, or the file named on the command line), computing the price from the request.
'
' Start: PriceService.exe <port> [price list file]; it serves until it is stopped.
Public Module PriceService
    Private Const ServiceNamespace As String = "http://tempuri.org/"
    Private Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Public Function Main(ByVal args() As String) As Integer
        Dim port As Integer
        If args.Length < 1 OrElse Not Integer.TryParse(args(0), port) Then
            Console.Error.WriteLine("Usage: PriceService <port> [price list file]")
            Return 2
        End If
        Dim priceListFile As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PriceList.xml"))

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("Price service listening on http://127.0.0.1:" & port & "/ with " & priceListFile)

        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context, priceListFile)
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
            End Try
        Loop
    End Function

    ''' <summary>Answers one SOAP request: the reply, or a SOAP fault with status 500.</summary>
    Private Sub Answer(ByVal context As HttpListenerContext, ByVal priceListFile As String)
        Dim result As String
        Dim fault As String = Nothing

        Try
            Dim action As String = If(context.Request.Headers("SOAPAction"), "").Trim(""""c)
            If context.Request.HttpMethod <> "POST" OrElse action <> ServiceNamespace & "GetUpgradeInfos" Then
                Throw New InvalidOperationException("Server did not recognize the value of HTTP Header SOAPAction: " & action & ".")
            End If

            Dim envelope As New XmlDocument
            envelope.XmlResolver = Nothing
            envelope.Load(context.Request.InputStream)
            Dim names As New XmlNamespaceManager(envelope.NameTable)
            names.AddNamespace("soap", SoapNamespace)
            names.AddNamespace("t", ServiceNamespace)
            Dim operation As XmlNode = envelope.SelectSingleNode("/soap:Envelope/soap:Body/t:GetUpgradeInfos", names)
            If operation Is Nothing Then Throw New InvalidOperationException("The body holds no GetUpgradeInfos element.")

            Dim custID As String = InnerTextOf(operation.SelectSingleNode("t:CustID", names))
            result = GetUpgradeInfos(InnerTextOf(operation.SelectSingleNode("t:data", names)), priceListFile)
            Console.WriteLine("GetUpgradeInfos CustID=" & custID & " -> " & result)
        Catch ex As Exception
            fault = ex.Message
            result = Nothing
            Console.WriteLine("Fault: " & fault)
        End Try

        Dim reply As New XmlDocument
        Dim body As XmlNode = reply.AppendChild(reply.CreateElement("soap", "Envelope", SoapNamespace)) _
                                   .AppendChild(reply.CreateElement("soap", "Body", SoapNamespace))
        If fault Is Nothing Then
            body.AppendChild(reply.CreateElement("GetUpgradeInfosResponse", ServiceNamespace)) _
                .AppendChild(reply.CreateElement("GetUpgradeInfosResult", ServiceNamespace)).InnerText = result
        Else
            Dim faultElt As XmlNode = body.AppendChild(reply.CreateElement("soap", "Fault", SoapNamespace))
            faultElt.AppendChild(reply.CreateElement("faultcode")).InnerText = "soap:Server"
            faultElt.AppendChild(reply.CreateElement("faultstring")).InnerText = fault
            context.Response.StatusCode = 500
        End If

        Dim bytes() As Byte = New Text.UTF8Encoding(False).GetBytes("<?xml version=""1.0"" encoding=""utf-8""?>" & reply.OuterXml)
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    Private Function InnerTextOf(ByVal node As XmlNode) As String
        If node Is Nothing Then Return ""
        Return node.InnerText
    End Function

    ''' <summary>
    ''' Prices the request (&lt;Features TargetEdition VersionID LCID&gt; with optional
    ''' AdditionalFeatures/AdditionalFeature@ID): &lt;UpgradeInfos&gt;&lt;Edition ID baseprice&gt; with one
    ''' &lt;AdditionalFeature ID price&gt; per additional feature, or, for an edition the list gives no
    ''' price, &lt;Message text url&gt;.
    ''' </summary>
    Public Function GetUpgradeInfos(ByVal data As String, ByVal priceListFile As String) As String
        Dim request As New XmlDocument
        request.XmlResolver = Nothing
        request.LoadXml(data)
        Dim targetEdition As String = request.DocumentElement.GetAttribute("TargetEdition")

        Dim priceList As New XmlDocument
        priceList.XmlResolver = Nothing
        priceList.Load(priceListFile)
        Dim root As XmlElement = priceList.DocumentElement
        Dim edition As XmlElement = CType(root.SelectSingleNode("Edition[@ID='" & targetEdition.Replace("'", "") & "']"), XmlElement)

        Dim reply As New XmlDocument
        If edition Is Nothing OrElse Not edition.HasAttribute("baseprice") Then
            Dim message As XmlElement = CType(reply.AppendChild(reply.CreateElement("Message")), XmlElement)
            message.SetAttribute("text", AttributeOf(edition, root, "text"))
            message.SetAttribute("url", AttributeOf(edition, root, "url"))
            Return reply.OuterXml
        End If

        Dim editionElt As XmlElement = CType(reply.AppendChild(reply.CreateElement("UpgradeInfos")) _
                                            .AppendChild(reply.CreateElement("Edition")), XmlElement)
        editionElt.SetAttribute("ID", targetEdition)
        editionElt.SetAttribute("baseprice", FormatAmount(ParseAmount(edition.GetAttribute("baseprice"))))
        For Each asked As XmlElement In request.DocumentElement.SelectNodes("AdditionalFeatures/AdditionalFeature")
            Dim id As String = asked.GetAttribute("ID")
            Dim feature As XmlElement = CType(root.SelectSingleNode("Feature[@ID='" & id.Replace("'", "") & "']"), XmlElement)
            Dim featureElt As XmlElement = CType(editionElt.AppendChild(reply.CreateElement("AdditionalFeature")), XmlElement)
            featureElt.SetAttribute("ID", id)
            featureElt.SetAttribute("price", FormatAmount(ParseAmount(AttributeOf(feature, root, "price", "featureprice"))))
        Next
        Return reply.OuterXml
    End Function

    ''' <summary>The element's attribute, or else the price list root's (under rootName when given).</summary>
    Private Function AttributeOf(ByVal element As XmlElement, ByVal root As XmlElement, ByVal name As String, Optional ByVal rootName As String = Nothing) As String
        If element IsNot Nothing AndAlso element.HasAttribute(name) Then Return element.GetAttribute(name)
        Return root.GetAttribute(If(rootName, name))
    End Function

    Private Function ParseAmount(ByVal amount As String) As Decimal
        Return Decimal.Parse(amount, NumberStyles.Number, CultureInfo.InvariantCulture)
    End Function

    Private Function FormatAmount(ByVal amount As Decimal) As String
        Return amount.ToString("0.00", CultureInfo.InvariantCulture)
    End Function
End Module
