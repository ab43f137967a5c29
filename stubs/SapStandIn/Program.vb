' Stand-in for SAP: the status ping web service (SOAP) and the AII observation endpoint, which
' answers a posted observation and then posts SAP's reply observation to the program's listener.
' Usage: SapStandIn <port> <idoc count at which the ping asks for throughput> <listener url>
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Xml

Module Program
    Private ThroughputLevel As Integer
    Private ListenerUrl As String
    Private ReplySeq As Integer = 0
    Private ReadOnly Client As New HttpClient()

    Sub Main(args As String())
        ThroughputLevel = Integer.Parse(args(1))
        ListenerUrl = args(2)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://+:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("SAP stand-in listening on port " & args(0))
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Dim body As String = New StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd()
                Dim doc As New XmlDocument()
                doc.LoadXml(body)
                If doc.DocumentElement.LocalName = "Envelope" Then
                    AnswerPing(ctx, doc)
                Else
                    AnswerObservation(ctx, doc)
                End If
            Catch ex As Exception
                Console.WriteLine("Refused: " & ex.Message)
                Respond(ctx, 400, "text/plain", ex.Message)
            End Try
        Loop
    End Sub

    Private Sub Respond(ctx As HttpListenerContext, status As Integer, contentType As String, text As String)
        Dim data As Byte() = Encoding.UTF8.GetBytes(text)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = contentType
        ctx.Response.ContentLength64 = data.Length
        ctx.Response.OutputStream.Write(data, 0, data.Length)
        ctx.Response.Close()
    End Sub

    ' The operation element holds the four values in order: ping type, system id, date, idoc count.
    ' The status asks for throughput once the idoc count reaches the level, for a ping of today.
    Private Sub AnswerPing(ctx As HttpListenerContext, doc As XmlDocument)
        Dim op As XmlElement = CType(doc.DocumentElement.Item("Body", doc.DocumentElement.NamespaceURI).FirstChild, XmlElement)
        Dim values As XmlNodeList = op.ChildNodes
        If values.Count <> 4 Then Throw New InvalidDataException("ping needs 4 values, got " & values.Count)
        Dim status As String = "No_request"
        If values(2).InnerText = DateTime.Now.ToString("yyyyMMdd") AndAlso Integer.Parse(values(3).InnerText) >= ThroughputLevel Then
            status = "Throughput_request"
        End If
        Console.WriteLine("Ping " & values(0).InnerText & "/" & values(1).InnerText & " idocs " & values(3).InnerText & ": " & status)
        Dim envNs As String = doc.DocumentElement.NamespaceURI
        Respond(ctx, 200, "text/xml; charset=utf-8", "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<soap:Envelope xmlns:soap=""" & envNs & """><soap:Body><" & op.LocalName & "Response xmlns=""" & op.NamespaceURI & """>" &
            "<StatusPingInResult>" & status & "</StatusPingInResult></" & op.LocalName & "Response></soap:Body></soap:Envelope>")
    End Sub

    ' Every tag must be hex of 96 bits (SGTIN) or 72 bits (the program's SSCC); a load (with a
    ' document) carries an SGTIN and an SSCC per counted pair. The reply tells the reader to carry out the command it sent.
    Private Sub AnswerObservation(ctx As HttpListenerContext, doc As XmlDocument)
        Dim obs As XmlNode = doc.SelectSingleNode("/pml/Sensor/Observation")
        Dim obsId As String = obs.SelectSingleNode("ID").InnerText
        Dim command As String = obs.SelectSingleNode("Command").InnerText
        Dim readerId As String = obs.SelectSingleNode("Reader/@id").Value
        Dim docNode As XmlNode = obs.SelectSingleNode("Document")
        Dim tags As XmlNodeList = obs.SelectNodes("Tag/ID")
        For Each tag As XmlNode In tags
            If Not System.Text.RegularExpressions.Regex.IsMatch(tag.InnerText, "^[0-9A-Fa-f]{18}([0-9A-Fa-f]{6})?$") Then
                Throw New InvalidDataException("not a 96- or 72-bit tag: " & tag.InnerText)
            End If
        Next
        Dim countNode As XmlNode = obs.SelectSingleNode("TagCount")
        If countNode IsNot Nothing AndAlso Integer.Parse(countNode.InnerText) * If(docNode Is Nothing, 1, 2) <> tags.Count Then
            Throw New InvalidDataException("tag count " & countNode.InnerText & " does not match " & tags.Count & " tags")
        End If
        Respond(ctx, 200, "text/xml", "")
        ReplySeq += 1
        Dim message As String = If(docNode Is Nothing, "", "Document " & docNode.InnerText & ": ") & tags.Count & " tag(s) recorded for " & command
        Console.WriteLine("Observation " & obsId & " from reader " & readerId & ": " & message)
        Dim reply As String = "<?xml version=""1.0"" encoding=""utf-8""?><pml><Sensor><ID>SAP_AII</ID><Observation>" &
            "<ID>R" & ReplySeq & "</ID><DateTime>" & DateTime.Now.ToString("yyyy-MM-dd\THH:mm:ss.fffzzz") & "</DateTime>" &
            "<Command observationId=""" & Esc(obsId) & """>" &
            "<Message name=""MESSAGE"">" & Esc(message) & "</Message>" &
            "<Message name=""MESSAGE_ID"">M" & ReplySeq & "</Message>" &
            "<Message name=""MESSAGE_NUMBER"">" & tags.Count & "</Message></Command>" &
            "<Reader id=""" & Esc(readerId) & """>" & Esc(command) & "</Reader></Observation></Sensor></pml>"
        Threading.Tasks.Task.Run(Sub() PostReply(reply))
    End Sub

    Private Function Esc(text As String) As String
        Return System.Security.SecurityElement.Escape(text)
    End Function

    Private Sub PostReply(reply As String)
        Try
            Dim res As HttpResponseMessage = Client.PostAsync(ListenerUrl, New StringContent(reply, Encoding.UTF8, "text/xml")).Result
            Console.WriteLine("Reply posted to " & ListenerUrl & ": " & CInt(res.StatusCode))
        Catch ex As Exception
            Console.WriteLine("Reply not delivered: " & ex.Message)
        End Try
    End Sub
End Module
