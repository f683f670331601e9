' Stand-in for the licence web service that 001 LanleTor calls (MimetiaWebServices.Service,
' operation ProductActivate, SOAP 1.1 document/literal, namespace http://licensing.example/webservices/).
' The real service cannot be had; this one listens on 127.0.0.1 and ALWAYS refuses: every
' ProductActivate request gets a SOAP fault, so no key ever comes from it.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Xml

Public Class LicenceService

    Public Const DefaultPort As Integer = 8734
    Private Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const ServiceNamespace As String = "http://licensing.example/webservices/"

    Private Shared myListener As HttpListener

    Public Shared Sub Main(ByVal args() As String)
        Dim intPort As Integer = DefaultPort
        If args.Length > 0 Then intPort = CInt(args(0))
        Start(intPort)
        Console.WriteLine("Licence service stand-in on http://127.0.0.1:" & intPort & "/ (refuses every activation)")
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>Starts listening on 127.0.0.1:port; requests are answered on a background thread.</summary>
    Public Shared Sub Start(ByVal intPort As Integer)
        myListener = New HttpListener
        myListener.Prefixes.Add("http://127.0.0.1:" & intPort & "/")
        myListener.Start()
        Dim thListen As New Thread(AddressOf pf_Listen)
        thListen.IsBackground = True
        thListen.Start()
    End Sub

    Public Shared Sub [Stop]()
        If Not myListener Is Nothing Then myListener.Close()
        myListener = Nothing
    End Sub

    Private Shared Sub pf_Listen()
        Do
            Dim ctxRequest As HttpListenerContext
            Try
                ctxRequest = myListener.GetContext()
            Catch ex As Exception
                Exit Do
            End Try
            Try
                pf_Answer(ctxRequest)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        Loop
    End Sub

    Private Shared Sub pf_Answer(ByVal ctxRequest As HttpListenerContext)
        Dim sBody As String
        Using srBody As New StreamReader(ctxRequest.Request.InputStream, Encoding.UTF8)
            sBody = srBody.ReadToEnd
        End Using

        Dim sFault As String
        Dim sKey As String = pf_ReadKey(sBody)
        If sKey Is Nothing Then
            sFault = "Unknown request: this service answers ProductActivate only."
        Else
            Console.WriteLine("ProductActivate refused: " & sKey)
            sFault = "Activation refused: the licence service does not recognise this product key."
        End If

        Dim sFaultXml As String = _
            "<?xml version=""1.0"" encoding=""utf-8""?>" & _
            "<soap:Envelope xmlns:soap=""" & SoapNamespace & """><soap:Body><soap:Fault>" & _
            "<faultcode>soap:Client</faultcode><faultstring>" & System.Security.SecurityElement.Escape(sFault) & "</faultstring>" & _
            "</soap:Fault></soap:Body></soap:Envelope>"
        Dim bAnswer() As Byte = Encoding.UTF8.GetBytes(sFaultXml)
        ctxRequest.Response.StatusCode = 500
        ctxRequest.Response.ContentType = "text/xml; charset=utf-8"
        ctxRequest.Response.ContentLength64 = bAnswer.Length
        ctxRequest.Response.OutputStream.Write(bAnswer, 0, bAnswer.Length)
        ctxRequest.Response.Close()
    End Sub

    ''' <summary>The sKey of a ProductActivate envelope, or Nothing for any other request.</summary>
    Private Shared Function pf_ReadKey(ByVal sBody As String) As String
        Try
            Dim xmlRequest As New XmlDocument
            xmlRequest.LoadXml(sBody)
            Dim nsRequest As New XmlNamespaceManager(xmlRequest.NameTable)
            nsRequest.AddNamespace("soap", SoapNamespace)
            nsRequest.AddNamespace("svc", ServiceNamespace)
            Dim xnActivate As XmlNode = xmlRequest.SelectSingleNode("/soap:Envelope/soap:Body/svc:ProductActivate", nsRequest)
            If xnActivate Is Nothing Then Return Nothing
            Dim xnKey As XmlNode = xnActivate.SelectSingleNode("svc:sKey", nsRequest)
            If xnKey Is Nothing Then Return ""
            Return xnKey.InnerText
        Catch ex As XmlException
            Return Nothing
        End Try
    End Function

End Class
