' Stand-in for the seven referral suppliers' web services (1 Cinapsis, 2 Opera, 3 EVonnect, 4 Eye-V,
' 5 Rego, 6 Optimed, 7 Optimed test), one HTTP server on 127.0.0.1 with each supplier's routes under
' its own prefix, as the program's calls use them. Each request must carry its supplier's key in the
' header that supplier reads (api-key; EVonnect's in braces; Rego's Authorization) and, on the
' referral routes of a supplier that takes one, its Accept-Version. Posted referrals are kept in
' memory with a status: a new one is "Submitted", and its PDF, made from the posted JSON, exists
' once the supplier has set it "Accepted". For the tests and the demo, the supplier's own staff are
' played by POST /control/{prefix}/referrals/{id}/status (body: the new status), and
' POST /control/evonnect/expiry (body: a date) sets when the current EVonnect key expires.
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.Json
Imports System.Text.Json.Nodes
Imports System.Threading

Public Class SupplierServices

    Private Class StoredReferral
        Public Prefix As String
        Public Json As JsonNode
        Public Status As String = "Submitted"
    End Class

    Private ReadOnly port As Integer
    Private ReadOnly keys As New ConcurrentDictionary(Of String, String)
    Private ReadOnly versions As New Dictionary(Of String, String)
    Private ReadOnly referrals As New ConcurrentDictionary(Of String, StoredReferral)
    Private evonnectExpiry As Date

    Public Sub New(port As Integer, settings As Dictionary(Of String, String))
        Me.port = port
        For Each setting In settings
            If setting.Key.StartsWith("Key.") Then keys(setting.Key.Substring(4)) = setting.Value
            If setting.Key.StartsWith("Version.") Then versions(setting.Key.Substring(8)) = setting.Value
        Next
        evonnectExpiry = Today.AddDays(CInt(settings("EVonnectKeyExpiresInDays")))
    End Sub

    Private ReadOnly Property BaseUrl As String
        Get
            Return "http://127.0.0.1:" & port & "/"
        End Get
    End Property

    Public Sub Start()
        Dim listener As New HttpListener
        listener.Prefixes.Add(BaseUrl)
        listener.Start()
        Dim worker As New Thread(
            Sub()
                Do
                    Dim context As HttpListenerContext = listener.GetContext()
                    Try
                        Handle(context)
                    Catch ex As Exception
                        Reply(context, 500, "text/plain", Encoding.UTF8.GetBytes(ex.Message))
                    End Try
                Loop
            End Sub) With {.IsBackground = True}
        worker.Start()
    End Sub

    Private Sub Handle(context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Dim parts As String() = request.Url.AbsolutePath.Trim("/"c).Split("/"c)
        Dim body As String = New StreamReader(request.InputStream, Encoding.UTF8).ReadToEnd()

        If parts(0) = "control" Then
            Control(context, parts, body)
            Return
        End If

        Dim prefix As String = parts(0)
        If Not keys.ContainsKey(prefix) Then
            Reply(context, 404, "text/plain", Encoding.UTF8.GetBytes("No such supplier"))
            Return
        End If

        ' The referral page and the PDF document are the links the supplier hands out
        If parts.Length = 4 AndAlso parts(1) = "referrals" AndAlso parts(3) = "view" Then
            ReferralPage(context, parts(2))
            Return
        End If
        If parts.Length = 3 AndAlso parts(1) = "documents" AndAlso prefix <> "cinapsis" Then
            Document(context, parts(2).Replace(".pdf", ""))
            Return
        End If

        Dim keyRoute As Boolean = prefix = "evonnect" AndAlso parts.Length = 2 AndAlso parts(1) = "apikey"
        If Not Authorised(prefix, request, Not keyRoute) Then
            Reply(context, 401, "application/json", Json(New JsonObject From {{"error", "Unauthorised"}}))
            Return
        End If

        If keyRoute Then
            ApiKey(context)
        ElseIf parts.Length = 3 AndAlso parts(1) = "documents" Then
            Document(context, parts(2).Replace(".pdf", ""))
        ElseIf parts.Length = 2 AndAlso parts(1) = "referrals" AndAlso request.HttpMethod = "POST" Then
            Submit(context, prefix, body)
        ElseIf prefix = "opera" AndAlso parts.Length = 3 AndAlso parts(2) = "status" AndAlso request.HttpMethod = "POST" Then
            Status(context, prefix, JsonNode.Parse(body)("referralID").GetValue(Of String)())
        ElseIf parts.Length = 3 AndAlso parts(1) = "referrals" AndAlso request.HttpMethod = "GET" Then
            Status(context, prefix, parts(2))
        ElseIf parts.Length = 4 AndAlso parts(1) = "referrals" AndAlso parts(3) = "pdf" Then
            PdfLink(context, prefix, parts(2))
        Else
            Reply(context, 404, "text/plain", Encoding.UTF8.GetBytes("No such route"))
        End If
    End Sub

    ' The key, and on the referral routes the version, in the headers the supplier reads
    Private Function Authorised(prefix As String, request As HttpListenerRequest, checkVersion As Boolean) As Boolean
        If checkVersion AndAlso versions.ContainsKey(prefix) AndAlso request.Headers("Accept-Version") <> versions(prefix) Then Return False
        Select Case prefix
            Case "evonnect"
                Return request.Headers("api-key") = "{" & keys(prefix) & "}"
            Case "rego"
                Return request.Headers("Authorization") = keys(prefix)
            Case Else
                Return request.Headers("api-key") = keys(prefix)
        End Select
    End Function

    Private Sub Submit(context As HttpListenerContext, prefix As String, body As String)
        Dim referral As New StoredReferral With {.Prefix = prefix, .Json = JsonNode.Parse(body)}
        Dim id As String = Guid.NewGuid().ToString()
        referrals(id) = referral
        Reply(context, 200, "application/json", ReferralAnswer(prefix, id, referral))
    End Sub

    ' A referral's ID (EVonnect's in braces), status and page, as submit and status answer them
    Private Function ReferralAnswer(prefix As String, id As String, referral As StoredReferral) As Byte()
        Return Json(New JsonObject From {
            {"referralID", If(prefix = "evonnect", "{" & id & "}", id)},
            {"referralStatus", referral.Status},
            {"referralURL", BaseUrl & prefix & "/referrals/" & id & "/view"}})
    End Function

    Private Function Find(context As HttpListenerContext, prefix As String, id As String) As StoredReferral
        Dim referral As StoredReferral = Nothing
        If referrals.TryGetValue(id, referral) AndAlso referral.Prefix = prefix Then Return referral
        Reply(context, 404, "application/json", Json(New JsonObject From {{"errorVerbose", "Referral " & id & " was not found."}}))
        Return Nothing
    End Function

    Private Sub Status(context As HttpListenerContext, prefix As String, id As String)
        Dim referral As StoredReferral = Find(context, prefix, id)
        If referral Is Nothing Then Return
        If prefix = "rego" Then
            Reply(context, 200, "application/json", Json(New JsonObject From {{"status", referral.Status}}))
        Else
            Reply(context, 200, "application/json", ReferralAnswer(prefix, id, referral))
        End If
    End Sub

    ' The link to the referral's PDF, once it has one. An unknown referral is answered with
    ' errorVerbose (and 200, as these services do).
    Private Sub PdfLink(context As HttpListenerContext, prefix As String, id As String)
        Dim referral As StoredReferral = Nothing
        If Not referrals.TryGetValue(id, referral) OrElse referral.Prefix <> prefix Then
            Reply(context, 200, "application/json", Json(New JsonObject From {{"errorVerbose", "Referral " & id & " was not found."}}))
            Return
        End If
        Dim link As String = If(referral.Status = "Accepted", BaseUrl & prefix & "/documents/" & id & ".pdf", "")
        If prefix.StartsWith("optimed") Then
            Reply(context, 200, "application/json", Encoding.UTF8.GetBytes("{""referralPdf"":""" & link & """}"))
        ElseIf link = "" Then
            Reply(context, 200, "application/json", Json(New JsonObject From {{"referralID", id}, {"documents", New JsonArray()}}))
        Else
            Reply(context, 200, "application/json", Json(New JsonObject From {{"url", link}}))
        End If
    End Sub

    Private Sub Document(context As HttpListenerContext, id As String)
        Dim referral As StoredReferral = Nothing
        If Not referrals.TryGetValue(id, referral) OrElse referral.Status <> "Accepted" Then
            Reply(context, 404, "text/plain", Encoding.UTF8.GetBytes("No document"))
            Return
        End If
        Reply(context, 200, "application/pdf", Pdf(Summary(id, referral)))
    End Sub

    Private Sub ReferralPage(context As HttpListenerContext, id As String)
        Dim referral As StoredReferral = Nothing
        If Not referrals.TryGetValue(id, referral) Then
            Reply(context, 404, "text/plain", Encoding.UTF8.GetBytes("No such referral"))
            Return
        End If
        Dim html As New StringBuilder("<html><body><h1>Referral</h1>")
        For Each line As String In Summary(id, referral)
            html.Append("<p>").Append(WebUtility.HtmlEncode(line)).Append("</p>")
        Next
        Reply(context, 200, "text/html", Encoding.UTF8.GetBytes(html.Append("</body></html>").ToString()))
    End Sub

    ' EVonnect's API key: GET tells when the key expires, POST issues a new key that replaces it
    Private Sub ApiKey(context As HttpListenerContext)
        If context.Request.HttpMethod = "POST" Then
            keys("evonnect") = Guid.NewGuid().ToString("N")
            evonnectExpiry = Today.AddYears(1)
            Reply(context, 200, "application/json", Json(New JsonObject From {{"api-key", "{" & keys("evonnect") & "}"}}))
        Else
            ' The expiry comes chunked, with no Content-Length, as a web service may send it
            Reply(context, 200, "application/json", Json(New JsonObject From {{"expiryDate", evonnectExpiry.ToString("yyyy-MM-dd")}}), chunked:=True)
        End If
    End Sub

    Private Sub Control(context As HttpListenerContext, parts As String(), body As String)
        Dim referral As StoredReferral = Nothing
        If parts.Length = 3 AndAlso parts(1) = "evonnect" AndAlso parts(2) = "expiry" Then
            evonnectExpiry = Date.Parse(body)
        ElseIf parts.Length = 5 AndAlso parts(4) = "status" AndAlso referrals.TryGetValue(parts(3), referral) Then
            referral.Status = body
        Else
            Reply(context, 404, "text/plain", Encoding.UTF8.GetBytes("No such referral"))
            Return
        End If
        Reply(context, 200, "text/plain", Encoding.UTF8.GetBytes("OK"))
    End Sub

    ' The lines of a referral's PDF and page, from what was posted
    Private Shared Function Summary(id As String, referral As StoredReferral) As List(Of String)
        Dim text = Function(node As JsonNode) If(node Is Nothing, "", node.ToString())
        Dim patient As JsonNode = referral.Json("patient")
        Return New List(Of String) From {
            "Referral " & id & " (" & referral.Prefix & ")",
            "Status: " & referral.Status,
            "Patient: " & text(patient?("name")?("fullName")),
            "NHS number: " & text(patient?("NHSNumber")),
            "Date of birth: " & text(patient?("dateOfBirth")),
            "Date of referral: " & text(referral.Json("dateOfReferral")),
            "Reason: " & text(referral.Json("reasonForReferral"))}
    End Function

    ' A one-page PDF document with the lines in Helvetica
    Private Shared Function Pdf(lines As List(Of String)) As Byte()
        Dim content As New StringBuilder("BT /F1 12 Tf 50 800 Td 16 TL")
        For Each line As String In lines
            content.Append(" (").Append(line.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")).Append(") Tj T*")
        Next
        content.Append(" ET")
        Dim objects As String() = {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>",
            "<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content.ToString() & vbLf & "endstream"}
        Dim document As New StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i As Integer = 0 To objects.Length - 1
            offsets.Add(document.Length)
            document.Append(i + 1).Append(" 0 obj" & vbLf).Append(objects(i)).Append(vbLf & "endobj" & vbLf)
        Next
        Dim xref As Integer = document.Length
        document.Append("xref" & vbLf & "0 " & objects.Length + 1 & vbLf & "0000000000 65535 f " & vbLf)
        For Each offset As Integer In offsets
            document.Append(offset.ToString("D10")).Append(" 00000 n " & vbLf)
        Next
        document.Append("trailer << /Size " & objects.Length + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        Return Encoding.Latin1.GetBytes(document.ToString())
    End Function

    Private Shared Function Json(value As JsonNode) As Byte()
        Return Encoding.UTF8.GetBytes(value.ToJsonString())
    End Function

    ' An answer with its Content-Length, or chunked with none
    Private Shared Sub Reply(context As HttpListenerContext, status As Integer, contentType As String, body As Byte(), Optional chunked As Boolean = False)
        context.Response.StatusCode = status
        context.Response.ContentType = contentType
        If chunked Then context.Response.SendChunked = True Else context.Response.ContentLength64 = body.Length
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub

End Class
