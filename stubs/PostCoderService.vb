' Stand-in for the PostCoder SOAP web service: a SOAP 1.1 endpoint on 127.0.0.1 that answers
' getThrfareAddresses, the one operation the program calls, from the postcode data file
' stubs/postcodes.txt (postcode|street|dependent locality|post town|county), in the response form
' Mono's WCF client reads. A postcode it doesn't hold gets no results; a wrong username or password
' gets a SOAP fault.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Xml.Linq

Public Class PostCoderService

    Private Shared ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Shared ReadOnly Service As XNamespace = "http://www.postcoderwebsoap.co.uk/websoap/utf-8"

    Private ReadOnly port As Integer
    Private ReadOnly username As String
    Private ReadOnly password As String
    Private ReadOnly addresses As String()()

    Public Sub New(port As Integer, username As String, password As String, dataFile As String)
        Me.port = port
        Me.username = username
        Me.password = password
        addresses = File.ReadAllLines(dataFile).Where(Function(l) Not l.StartsWith("#") AndAlso l.Contains("|")).Select(Function(l) l.Split("|"c)).ToArray()
    End Sub

    Public Sub Start()
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim worker As New Thread(
            Sub()
                Do
                    Dim context As HttpListenerContext = listener.GetContext()
                    Try
                        Answer(context, XDocument.Load(context.Request.InputStream))
                    Catch ex As Exception
                        Reply(context, 500, Fault(ex.Message))
                    End Try
                Loop
            End Sub) With {.IsBackground = True}
        worker.Start()
    End Sub

    Private Sub Answer(context As HttpListenerContext, request As XDocument)
        Dim field = Function(name As String) request.Descendants().First(Function(e) e.Name.LocalName = name).Value
        If field("username") <> username OrElse field("password") <> password Then
            Reply(context, 500, Fault("Invalid username or password"))
            Return
        End If

        Dim wanted As String = field("postcode").Replace(" ", "").ToUpperInvariant()
        Dim found = addresses.Where(Function(a) a(0).Replace(" ", "").ToUpperInvariant() = wanted).ToList()
        Dim result As New XElement(Service + "return",
            New XElement(Service + "number_results", found.Count),
            New XElement(Service + "addresses",
                found.Select(Function(a) New XElement(Service + "ThrfareAddress",
                    New XElement(Service + "street", a(1)),
                    New XElement(Service + "dependent_locality", a(2)),
                    New XElement(Service + "post_town", a(3)),
                    New XElement(Service + "county", a(4)),
                    New XElement(Service + "postcode", a(0))))))
        Reply(context, 200, New XElement(Service + "getThrfareAddressesResponse", result))
    End Sub

    Private Shared Function Fault(message As String) As XElement
        Return New XElement(Soap + "Fault", New XElement("faultcode", "soap:Client"), New XElement("faultstring", message))
    End Function

    Private Shared Sub Reply(context As HttpListenerContext, status As Integer, body As XElement)
        Dim envelope As New XDocument(New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", Soap), New XElement(Soap + "Body", body)))
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(envelope.Declaration?.ToString() & envelope.ToString(SaveOptions.DisableFormatting))
        context.Response.StatusCode = status
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

End Class
