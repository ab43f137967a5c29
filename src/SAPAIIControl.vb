' Sends RFID tag observations to an SAP BELMEDEX endpoint as XML over HTTP POST, and receives
' SAP's replies through an HTTP listener running on a background thread. The Send methods check
' their tag lists, build the XML from resource templates with one of three GenerateObservationXML
' overloads, post it with PostDataToSAP, then record the observation id and raise
' ObservationSentToSAP. The listener thread accepts each incoming request, reads its body, answers
' with a fixed confirmation, parses the reply fields and raises ReplyReceivedFromSAP. A single
' shared instance is reached through GetInstance. Listener start and stop are serialized on
' g_GlobalMutex, and the sent-id queue is guarded by its own lock.
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Xml
Imports App.Holders

Public Class SAPAIIControl

    'Events to notify the client that the SAP BELMEDEX operation has completed 
    Public Class SAPPostInfo
        Public SensorId As String
        Public ReaderId As String
        Public ObsId As String
        Public TimeStamp As DateTime
        Public Data As String
        ''' <summary>
        ''' The HTTP status code of the post, or My.Settings.InvalidPostStatusCode when no response
        ''' arrived. The Send methods compare it with BELMEDEXPostResultOK to produce their Boolean
        ''' result.
        ''' </summary>
        Public StatusCode As Integer
    End Class
    Public Delegate Sub ObservationSentToSAPDelegate(ByVal PostInfo As SAPPostInfo)
    ''' <summary>
    ''' Raised after every post attempt, whether SAP accepted it or not, so handlers must check
    ''' PostInfo.StatusCode. It is not raised when validation or XML generation stops a Send method
    ''' early.
    ''' </summary>
    Public Event ObservationSentToSAP As ObservationSentToSAPDelegate
    'Events to notify the client that SAP BELMEDEX has replied to an observation
    Public Class SAPReplyInfo
        Public SensorId As String
        Public ReaderId As String
        ''' <summary>
        ''' Set from the command attribute of the reply, and left as Nothing when that node or
        ''' attribute is missing.
        ''' </summary>
        Public Id As String
        Public TimeStamp As DateTime
        Public Data As String
        Public Message As String
        Public MessageId As String
        ''' <summary>
        ''' Stays 0 when the reply has no numeric message parameter, because Val of empty or
        ''' non-numeric text gives 0.
        ''' </summary>
        Public MessageNum As Integer
        Public ExtCmd As String
        Public Overrides Function ToString() As String
            Return "Observation Id: " & Id & " reply message #: " & MessageNum & ": " & Message & "; " & ExtCmd & My.Resources.SAPReplyInfoEnd
        End Function
    End Class
    Public Delegate Sub ReplyReceivedFromSAPDelegate(ByVal ReplyInfo As SAPReplyInfo)
    ''' <summary>
    ''' RaiseEvent runs handlers synchronously on the current thread. This event therefore fires on
    ''' the listener thread, while ObservationSentToSAP fires on whichever thread called a Send
    ''' method; handlers that touch a UI must marshal to it.
    ''' </summary>
    Public Event ReplyReceivedFromSAP As ReplyReceivedFromSAPDelegate

    Public Const PMLIdPrefix As String = "YUS01"
    ''' <summary>
    ''' Escapes a literal T between date and time and ends with milliseconds and the local UTC
    ''' offset, for example +02:00.
    ''' </summary>
    Public Const XMLDateTimeFormat As String = "yyyy-MM-dd\THH:mm:ss.fffzzz"
    ''' <summary>
    ''' Inserted into the SAPAIIListenerPrefixFormat resource to form the HttpListener prefix. If
    ''' another listener already holds that prefix, Start throws, the thread logs the error and
    ''' exits, and both flags are reset.
    ''' </summary>
    Private Const LISTEN_PORT_NUMBER As Integer = 8001

    ''' <summary>
    ''' Defaults to the SAPListenerId resource. It is written into each generated XML and copied
    ''' into each post and reply info, so a change only affects observations built afterwards.
    ''' </summary>
    Private g_PMLSensorId As String = My.Resources.SAPListenerId
    Public Property PMLSensorId() As String
        Get
            Return g_PMLSensorId
        End Get
        Set(ByVal value As String)
            g_PMLSensorId = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the ids of posted observations. It is locked on itself rather than on g_GlobalMutex,
    ''' so posting never waits on listener start or stop.
    ''' </summary>
    Private g_SentObsQueue As Queue(Of String) = New Queue(Of String)

    Private g_GlobalMutex As Object = New Object()
    Private g_ListenerJob As Threading.Thread = Nothing
    Private g_HttpListener As HttpListener = Nothing

    ''' <summary>
    ''' True from the moment a listener thread is started until that thread exits. The thread clears
    ''' this flag itself, not StopBELMEDEXListener.
    ''' </summary>
    Private g_ListenerInit As Boolean = False
    ''' <summary>
    ''' Polled by the listener loop between requests, and reset to False by the thread as it exits.
    ''' </summary>
    Private g_ListenerStopRequest As Boolean = False

    ''' <summary>
    ''' Created when the type is first used, so every caller of GetInstance shares one listener and
    ''' one queue.
    ''' </summary>
    Private Shared g_Instance As SAPAIIControl = New SAPAIIControl()

    Public Shared Function GetInstance() As SAPAIIControl
        Return g_Instance
    End Function

    ''' <summary>
    ''' Protected, so outside code must use GetInstance; a second instance would try to bind the
    ''' same listener port.
    ''' </summary>
    Protected Sub New()

    End Sub

    ''' <summary>
    ''' Only one listener thread is ever created while g_ListenerInit is set. The flag is tested and
    ''' set under the lock, so concurrent calls cannot both start a thread. A thread that was asked
    ''' to stop is waited for first, so a Start straight after Stop starts a new one.
    ''' </summary>
    Public Sub StartBELMEDEXListener()
        SyncLock g_GlobalMutex
            If g_ListenerStopRequest Then g_ListenerJob.Join()
            If g_ListenerInit Then
                Exit Sub
            End If

            g_ListenerJob = New Threading.Thread(AddressOf ListenerThreadMain)
            g_ListenerJob.Name = "SAP BELMEDEX Listener Thread"

            g_ListenerJob.Start()

            g_ListenerInit = True
        End SyncLock

    End Sub

    ''' <summary>
    ''' Only signals the thread and does not wait. Stopping the HttpListener makes the blocked
    ''' GetContext call throw, which lets the loop see g_ListenerStopRequest. Calling Stop when no
    ''' listener was started does nothing.
    ''' </summary>
    Public Sub StopBELMEDEXListener()
        SyncLock g_GlobalMutex
            If Not g_ListenerInit Then
                Exit Sub
            End If

            g_ListenerStopRequest = True

            If g_HttpListener IsNot Nothing Then g_HttpListener.Stop()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Wraps a single tag in a one-element list so it follows the same validation and post path as
    ''' SendTagsToSAP.
    ''' </summary>
    Public Function SendTagToSAP(ByVal PMLCommand As String, ByVal PMLReaderId As String, ByVal ObsId As String, ByVal SGTIN96HexValue As String) As Boolean
        Dim SGTIN96List As List(Of String) = New List(Of String)
        SGTIN96List.Add(SGTIN96HexValue)

        Return SendTagsToSAP(PMLCommand, PMLReaderId, ObsId, SGTIN96List)
    End Function

    ''' <summary>
    ''' Returns False without posting when the list is Nothing or empty. Otherwise it returns
    ''' whether the HTTP status matched the configured OK code.
    ''' </summary>
    Public Function SendTagsToSAP(ByVal PMLCommand As String, ByVal PMLReaderId As String, ByVal ObsId As String, ByVal SGTIN96HexList As List(Of String)) As Boolean
        Dim PostResult As Boolean = False

        'Check for valid SGTIN96 list
        If SGTIN96HexList Is Nothing Then
            Return PostResult
        End If
        If SGTIN96HexList.Count <= 0 Then
            Return PostResult
        End If

        'Generate the observation XML
        Dim ObsTime As DateTime = DateTime.Now()
        ' One timestamp is used both in the XML and in PostInfo, so event handlers see the exact
        ' time that was sent.
        Dim ObsXML As String = GenerateObservationXML(ObsId, ObsTime, PMLCommand, PMLReaderId, SGTIN96HexList)

        If ObsXML Is Nothing Then
            Return PostResult
        End If

        Dim PostInfo As SAPPostInfo = New SAPPostInfo()
        PostInfo.SensorId = Me.PMLSensorId
        PostInfo.ReaderId = PMLReaderId
        PostInfo.ObsId = ObsId
        PostInfo.TimeStamp = ObsTime
        PostInfo.Data = ObsXML

        'Send to SAP
        Dim PostUri As String = My.Resources.SAPAIIPostUriStart & My.Settings.SAPAIIServer & My.Resources.SAPAIIPostUriPortSeparator & My.Settings.SAPAIIPort & My.Resources.SAPAIIPostUriEnd

        ' PostDataToSAP catches its own errors, so a network failure shows up here only as
        ' InvalidPostStatusCode.
        PostInfo.StatusCode = PostDataToSAP(PostUri, PostInfo.Data)
        ' The second = compares and the first assigns. For example, if the post returns 500 and
        ' the OK setting is 200, the result is False.
        PostResult = PostInfo.StatusCode = My.Settings.BELMEDEXPostResultOK

        ' Called after the post has completed, whatever its outcome, so the id is queued even when
        ' SAP rejected the observation.
        NotifyObservationSentToSAP(PostInfo)

        Return PostResult
    End Function

    ''' <summary>
    ''' Converts the single SGTIN96 and SSCC96 values to text with their ToString and sends them as
    ''' one-element paired lists.
    ''' </summary>
    Public Function SendLoadToSAP(ByVal PMLCommand As String, ByVal PMLReaderId As String, ByVal ObsId As String,
                                  ByVal DocumentNum As String, ByVal SGTIN96Value As SGTIN96, ByVal SSCC96Value As SSCC96) As Boolean
        Dim SGTIN96List As List(Of String) = New List(Of String)
        Dim SSCCList As List(Of String) = New List(Of String)

        SGTIN96List.Add(SGTIN96Value.ToString())
        SSCCList.Add(SSCC96Value.ToString())

        Return SendLoadToSAP(PMLCommand, PMLReaderId, ObsId, DocumentNum, SGTIN96List, SSCCList)

    End Function

    ''' <summary>
    ''' The two lists are paired by index: element i of the SSCC list belongs to element i of the
    ''' SGTIN list. Because of this, unequal counts are rejected before any XML is built.
    ''' </summary>
    Public Function SendLoadToSAP(ByVal PMLCommand As String, ByVal PMLReaderId As String, ByVal ObsId As String,
                                  ByVal DocumentNum As String, ByVal SGTIN96HexList As List(Of String), ByVal SSCC96HexList As List(Of String)) As Boolean
        Dim PostResult As Boolean = False

        'Check for valid SGTIN96/SSCC96 list
        If SGTIN96HexList Is Nothing OrElse SSCC96HexList Is Nothing Then
            Return PostResult
        End If
        If SGTIN96HexList.Count <= 0 Then
            Return PostResult
        End If
        ' For example, two SGTIN entries with one SSCC entry return False and nothing is posted.
        If SSCC96HexList.Count <> SGTIN96HexList.Count Then
            Return PostResult
        End If

        'Generate the observation XML
        Dim ObsTime As DateTime = DateTime.Now()
        Dim ObsXML As String = GenerateObservationXML(ObsId, ObsTime, PMLCommand, PMLReaderId, DocumentNum, SGTIN96HexList, SSCC96HexList)

        If ObsXML Is Nothing Then
            Return PostResult
        End If

        Dim PostInfo As SAPPostInfo = New SAPPostInfo()
        PostInfo.SensorId = Me.PMLSensorId
        PostInfo.ReaderId = PMLReaderId
        PostInfo.ObsId = ObsId
        PostInfo.TimeStamp = ObsTime
        PostInfo.Data = ObsXML

        'Send to SAP
        Dim PostUri As String = My.Resources.SAPAIIPostUriStart & My.Settings.SAPAIIServer & My.Resources.SAPAIIPostUriPortSeparator & My.Settings.SAPAIIPort & My.Resources.SAPAIIPostUriEnd

        PostInfo.StatusCode = PostDataToSAP(PostUri, PostInfo.Data)
        PostResult = PostInfo.StatusCode = My.Settings.BELMEDEXPostResultOK

        NotifyObservationSentToSAP(PostInfo)

        Return PostResult
    End Function

    'This is used when a remove is being done to force complete a load.
    Public Function SendForceCompleteToSAP(ByVal PMLReaderId As String, ByVal ObsId As String,
                                  ByVal DocumentNum As String) As Boolean
        ' Sends the ForceComplete resource as the command, with only a document number and reader
        ' id and no tag items.
        Dim PostResult As Boolean = False

        'Generate the observation XML
        Dim ObsTime As DateTime = DateTime.Now()
        Dim ObsXML As String = GenerateObservationXML(ObsId, ObsTime, My.Resources.ForceComplete, PMLReaderId, DocumentNum)

        ' The five-argument builder always returns a string, so in practice this branch always
        ' posts.
        If Not ObsXML Is Nothing Then
            Dim PostInfo As SAPPostInfo = New SAPPostInfo()
            PostInfo.SensorId = Me.PMLSensorId
            PostInfo.ReaderId = PMLReaderId
            PostInfo.ObsId = ObsId
            PostInfo.TimeStamp = ObsTime
            PostInfo.Data = ObsXML

            'Send to SAP
            Dim PostUri As String = My.Resources.SAPAIIPostUriStart & My.Settings.SAPAIIServer & My.Resources.SAPAIIPostUriPortSeparator & My.Settings.SAPAIIPort & My.Resources.SAPAIIPostUriEnd

            PostInfo.StatusCode = PostDataToSAP(PostUri, PostInfo.Data)
            PostResult = PostInfo.StatusCode = My.Settings.BELMEDEXPostResultOK

            NotifyObservationSentToSAP(PostInfo)
        End If

        Return PostResult
    End Function

    ''' <summary>
    ''' Returns Nothing for an empty list, which the callers treat as a failure. Otherwise it writes
    ''' the header, the tag count, one item per SGTIN entry in list order, then the reader element.
    ''' </summary>
    Private Function GenerateObservationXML(ByVal ObsId As String, ByVal ObsTime As DateTime, ByVal PMLCommand As String,
                                            ByVal PMLReaderId As String, ByVal SGTIN96HexList As List(Of String)) As String
        Dim ObsXML As String = Nothing
        Dim ItemValue As String

        If SGTIN96HexList.Count > 0 Then

            ObsXML = My.Resources.PMLObservationRootStart
            ObsXML &= My.Resources.PMLHeaderStart
            ' The sensor id is read from the field at build time, not passed in, so it reflects
            ' the current PMLSensorId.
            ObsXML &= String.Format(My.Resources.PMLSensorIdElement, g_PMLSensorId)
            ObsXML &= My.Resources.PMLObservationXmlStart
            ObsXML &= String.Format(My.Resources.PMLObservationIdElement, ObsId)
            ObsXML &= String.Format(My.Resources.PMLDateTimeElement, ObsTime.ToString(SAPAIIControl.XMLDateTimeFormat))
            ObsXML &= String.Format(My.Resources.PMLCommandElement, PMLCommand)
            If SGTIN96HexList.Count > 0 Then
                ObsXML &= String.Format(My.Resources.PMLTagCountElement, SGTIN96HexList.Count.ToString())
            End If
            'Include EPC list
            For Each ItemValue In SGTIN96HexList
                ObsXML &= String.Format(My.Resources.PMLXmlItem, ItemValue)
            Next
            ObsXML &= String.Format(My.Resources.PMLReaderIdElement, PMLReaderId)
            ObsXML &= My.Resources.PMLObservationRootEnd
        End If

        Return ObsXML
    End Function

    ''' <summary>
    ''' Interleaves the two lists, so each SGTIN item is immediately followed by its SSCC item. For
    ''' example, lists [A,B] and [X,Y] produce items A, X, B, Y. Returns Nothing when the SGTIN list
    ''' is empty or the counts differ.
    ''' </summary>
    Private Function GenerateObservationXML(ByVal ObsId As String, ByVal ObsTime As DateTime, ByVal PMLCommand As String,
                                            ByVal PMLReaderId As String, ByVal DocumentNum As String, ByVal SGTIN96HexList As List(Of String),
                                            ByVal SSCC96HexList As List(Of String)) As String
        Dim ItemCount As Integer
        Dim ObsXML As String = Nothing

        If SGTIN96HexList.Count > 0 Then

            If SSCC96HexList.Count = SGTIN96HexList.Count Then
                ObsXML = My.Resources.PMLObservationRootStart
                ObsXML &= My.Resources.PMLHeaderStart
                ObsXML &= String.Format(My.Resources.PMLSensorIdElement, g_PMLSensorId)
                ObsXML &= My.Resources.PMLObservationXmlStart
                ObsXML &= String.Format(My.Resources.PMLObservationIdElement, ObsId)
                ObsXML &= String.Format(My.Resources.PMLDateTimeElement, ObsTime.ToString(SAPAIIControl.XMLDateTimeFormat))
                ObsXML &= String.Format(My.Resources.PMLCommandElement, PMLCommand)
                ' The count written is the number of pairs, not the number of item elements. Two
                ' pairs give a count of 2 with four items.
                ObsXML &= String.Format(My.Resources.PMLTagCountElement, SGTIN96HexList.Count.ToString())

                'Include EPC list
                For ItemCount = 0 To SGTIN96HexList.Count - 1
                    ObsXML &= String.Format(My.Resources.PMLXmlItem, SGTIN96HexList(ItemCount))
                    ObsXML &= String.Format(My.Resources.PMLXmlItem, SSCC96HexList(ItemCount))
                Next

                ' This template takes two placeholders, {0} for the document number and {1} for
                ' the reader id, and replaces the reader-only element used in the tag overload.
                ObsXML &= String.Format(My.Resources.PMLDocumentReaderElement, DocumentNum, PMLReaderId)
                ObsXML &= My.Resources.PMLObservationRootEnd
            End If
        End If

        Return ObsXML
    End Function

    ''' <summary>
    ''' Has no list to check and so never returns Nothing; the output holds only the header, command
    ''' and document/reader element.
    ''' </summary>
    Private Function GenerateObservationXML(ByVal ObsId As String, ByVal ObsTime As DateTime, ByVal PMLCommand As String,
                                            ByVal PMLReaderId As String, ByVal DocumentNum As String) As String
        Dim ObsXML As String = Nothing

        ObsXML = My.Resources.PMLObservationRootStart
        ObsXML &= My.Resources.PMLHeaderStart
        ObsXML &= String.Format(My.Resources.PMLSensorIdElement, g_PMLSensorId)
        ObsXML &= My.Resources.PMLObservationXmlStart
        ObsXML &= String.Format(My.Resources.PMLObservationIdElement, ObsId)
        ObsXML &= String.Format(My.Resources.PMLDateTimeElement, ObsTime.ToString(SAPAIIControl.XMLDateTimeFormat))
        ObsXML &= String.Format(My.Resources.PMLCommandElement, PMLCommand)
        ObsXML &= String.Format(My.Resources.PMLDocumentReaderElement, DocumentNum, PMLReaderId)
        ObsXML &= My.Resources.PMLObservationRootEnd

        Return ObsXML
    End Function

    'Posts the data and returns the status code from the RESTful service.
    Private Function PostDataToSAP(ByVal PostUri As String, ByVal PostContent As String) As Integer
        ' Stays at the invalid-status setting unless some HTTP response, including an error
        ' response, is obtained.
        Dim StatusCode As Integer = My.Settings.InvalidPostStatusCode

        Try
            'Format a Http post message to SAP
            Dim Request As HttpWebRequest = HttpWebRequest.Create(PostUri)

            ' ContentLength must be the UTF-8 byte count, not the string length. A single é, for
            ' example, is one character but two bytes.
            Dim btParameters As Byte() = Encoding.UTF8.GetBytes(PostContent)

            Request.KeepAlive = My.Settings.BelmedexListenerKeepAlive

            Request.Method = My.Settings.BelmedexListenerPostMethod
            Request.Accept = My.Settings.BelmedexListenerAccept
            Request.ContentType = My.Settings.BelmedexListenerContentType

            Request.ContentLength = btParameters.Length
            Dim DataStream As Stream = Request.GetRequestStream()
            DataStream.Write(btParameters, 0, btParameters.Length)
            DataStream.Close()

            'Get response
            Dim Response As HttpWebResponse = Nothing
            Try
                ' Set after the body has been written, so this timeout only applies to waiting for
                ' the response.
                Request.Timeout = My.Settings.BelmedexListenerTimeout
                Response = Request.GetResponse()
            Catch WebErr As WebException
                ' For HTTP error statuses, WebException carries the server's response, so codes
                ' such as 404 or 500 are still returned. For connection failures Response is
                ' Nothing and the invalid code stays.
                Response = TryCast(WebErr.Response, HttpWebResponse)
            Catch Err As Exception
                DesktopApplication.WriteLog("Error in SAP BELMEDEX communication: " & Err.Message)
            End Try

            If Not Response Is Nothing Then
                ' The HttpStatusCode enum converts to its numeric value, for example OK to 200.
                StatusCode = Response.StatusCode
                Dim SourceStream As Stream = Response.GetResponseStream()
                Dim ReaderStream As StreamReader = New StreamReader(SourceStream, My.Settings.SAPBelmedexListenerCreateParam)

                ' The response body is never read. Closing the reader, the stream and the response
                ' frees the connection for later posts.
                ReaderStream.Close()
                SourceStream.Close()
                Response.Close()
            End If
        Catch WebErr As WebException
            DesktopApplication.WriteLog("Error in SAP BELMEDEX communication: " & WebErr.Message)
        Catch Err As Exception
            DesktopApplication.WriteLog("Error in SAP BELMEDEX communication: " & Err.Message)
        End Try

        Return StatusCode
    End Function

    ''' <summary>
    ''' Runs on the thread created by StartBELMEDEXListener and handles one request at a time until
    ''' a stop is requested. Its last act is clearing both flags, which is what lets a later Start
    ''' create a new thread.
    ''' </summary>
    Private Sub ListenerThreadMain()
        Try
            'Create http listener
            g_HttpListener = New HttpListener()
            g_HttpListener.Prefixes.Add(String.Format(My.Resources.SAPAIIListenerPrefixFormat, LISTEN_PORT_NUMBER))

            g_HttpListener.Start()
            Do While Not g_ListenerStopRequest
                Try
                    ' Blocks until a request arrives. When StopBELMEDEXListener stops the
                    ' listener, this throws HttpListenerException. That exception is swallowed
                    ' silently, and the loop then sees the stop flag and exits.
                    Dim ConnContext As System.Net.HttpListenerContext = g_HttpListener.GetContext()

                    'Handle the SAP 5.1 return message
                    Dim ReplyData As String = GetDataFromSAP(ConnContext)

                    ' Nothing means the body could not be read. That request is dropped without a
                    ' parse or an event.
                    If Not ReplyData Is Nothing Then
                        Dim ReplyInfo As SAPReplyInfo = New SAPReplyInfo()
                        ' ReaderId, Id and the message fields are left for ParseReplyData to fill
                        ' from the XML.
                        ReplyInfo.SensorId = Me.PMLSensorId
                        ReplyInfo.TimeStamp = DateTime.Now()
                        ReplyInfo.Data = ReplyData

                        ParseReplyData(ReplyInfo)

                        ' Raised on this listener thread, so a slow handler delays acceptance of
                        ' the next request.
                        NotifySAPReplyReceived(ReplyInfo)
                    End If

                Catch Err As System.Net.HttpListenerException

                Catch Err As Exception
                    DesktopApplication.WriteLog("Error in SAP BELMEDEX listener thread: " & Err.Message)
                End Try
            Loop

            ' Reached only through a normal loop exit. If an exception escapes, the outer catch
            ' logs it and the listener is not closed here.
            g_HttpListener.Close()

            g_HttpListener = Nothing
        Catch Err As Exception
            DesktopApplication.WriteLog("Error in SAP BELMEDEX listener thread: " & Err.Message)
        End Try

        ' Runs even after a startup failure, so StartBELMEDEXListener can try again.
        g_ListenerInit = False
        g_ListenerStopRequest = False
    End Sub

    ''' <summary>
    ''' Reads the whole request body, then always attempts to answer with the SAPConfirmationWrapper
    ''' resource. If reading fails, the answer is skipped and Nothing is returned. If only the
    ''' answer fails, the body is still returned.
    ''' </summary>
    Private Function GetDataFromSAP(ByVal ConnContext As HttpListenerContext) As String
        Dim ReplyData As String = Nothing

        Try
            Dim SAPReq As HttpListenerRequest = ConnContext.Request
            Dim SourceStream As Stream = SAPReq.InputStream
            ' Decodes with the encoding the sender declared in the request headers rather than
            ' assuming UTF-8.
            Dim RequestReader As StreamReader = New StreamReader(SourceStream, SAPReq.ContentEncoding)

            'Get the data received from SAP
            ReplyData = RequestReader.ReadToEnd()

            'Close the stream
            SourceStream.Close()
            RequestReader.Close()

            Try
                Dim SAPRes As HttpListenerResponse = ConnContext.Response
                ' The same confirmation is sent whatever the request contains. Its content length
                ' is set from the encoded byte count before the body is written.
                Dim ResponseData() As Byte = Encoding.UTF8.GetBytes(My.Resources.SAPConfirmationWrapper)
                SAPRes.KeepAlive = My.Settings.BelmedexListenerKeepAlive
                SAPRes.ContentType = My.Settings.BelmedexListenerContentType
                SAPRes.ContentLength64 = ResponseData.Length
                Dim SourceWriter As Stream = SAPRes.OutputStream

                'Send a dummy reply to SAP
                SourceWriter.Write(ResponseData, 0, ResponseData.Length)
                SourceWriter.Flush()
                SourceWriter.Close()
                SAPRes.Close()
            Catch Err As Exception
                DesktopApplication.WriteLog(My.Resources.SAPAIIError & Err.Message)
            End Try

        Catch Err As Exception
            DesktopApplication.WriteLog(My.Resources.SAPAIIError & Err.Message)
        End Try

        Return ReplyData
    End Function


    ''' <summary>
    ''' Fills the reply fields from the XML in place. Each field is read inside its own Try, so a
    ''' missing node only leaves that field unset and is logged, while malformed XML leaves every
    ''' parsed field unset.
    ''' </summary>
    Private Sub ParseReplyData(ByVal ReplyInfo As SAPReplyInfo)
        If ReplyInfo.Data Is Nothing Then
            Return
        End If

        Try
            Dim Doc As Xml.XmlDocument = New Xml.XmlDocument()
            Dim Node As Xml.XmlNode
            Dim MessageNode As Xml.XmlNode

            ' With no resolver, DTDs and external entities referenced by the reply are not fetched
            ' while the document loads.
            Doc.XmlResolver = Nothing
            Doc.LoadXml(ReplyInfo.Data)

            Try
                ' SelectSingleNode returns Nothing when the node is absent. The .Attributes access
                ' then throws, and the catch sets Id to Nothing.
                Node = Doc.SelectSingleNode(My.Resources.EsdObservationCommandNode).Attributes(My.Resources.EsdObservationCommandAttribute)

                If Not Node Is Nothing Then
                    ReplyInfo.Id = Node.Value
                Else
                    ReplyInfo.Id = Nothing
                End If
            Catch Err As Exception
                ReplyInfo.Id = Nothing
                DesktopApplication.WriteLog("Error in SAP BELMEDEX reply: " & Err.Message)
            End Try

            Dim NodeList As XmlNodeList = Doc.SelectNodes(My.Resources.EsdObservationCommandMessageNodeList)
            Try
                ' Each message node is classified by its name attribute. If a node lacks that
                ' attribute, the exception ends the loop, so later nodes are skipped.
                For Each MessageNode In NodeList
                    Dim MessageParamName As String = MessageNode.Attributes(My.Resources.EsdObservationCommandMessageParamName).Value

                    If MessageParamName = My.Resources.EsdObservationCommandParamName Then
                        ReplyInfo.Message = MessageNode.InnerText
                    ElseIf MessageParamName = My.Resources.EsdObservationCommandParamId Then
                        ReplyInfo.MessageId = MessageNode.InnerText
                    ElseIf MessageParamName = My.Resources.EsdObservationCommandParamNum Then
                        ' Val reads only the leading number. For example, "12abc" gives 12 and an
                        ' empty string gives 0.
                        ReplyInfo.MessageNum = CInt(Val(MessageNode.InnerText))
                    End If
                Next
            Catch Err As Exception
                DesktopApplication.WriteLog("Error in SAP BELMEDEX reply: " & Err.Message)
            End Try

            Try
                ' ReaderId and ExtCmd both come from the same reader node: the first from an
                ' attribute, the second from its inner text.
                ReplyInfo.ReaderId = Doc.SelectSingleNode(My.Resources.EsdObservationReaderNode).Attributes(My.Resources.EsdObservationReaderId).Value
            Catch Err As Exception
                DesktopApplication.WriteLog("Error in SAP BELMEDEX reply: " & Err.Message)
            End Try

            Try
                ReplyInfo.ExtCmd = Doc.SelectSingleNode(My.Resources.EsdObservationReaderNode).InnerText
            Catch Err As Exception
                DesktopApplication.WriteLog("Error in SAP BELMEDEX reply: " & Err.Message)
            End Try
        Catch Err As Exception
            DesktopApplication.WriteLog("Error in SAP BELMEDEX reply: " & Err.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The id is queued under the queue lock, but the event is raised after the lock is released,
    ''' so handlers never run while the lock is held.
    ''' </summary>
    Private Sub NotifyObservationSentToSAP(ByVal PostInfo As SAPPostInfo)
        SyncLock g_SentObsQueue
            g_SentObsQueue.Enqueue(PostInfo.ObsId)
        End SyncLock

        RaiseEvent ObservationSentToSAP(PostInfo)
    End Sub

    'Remove the observation ids that were sent from this client from the queue
    'and raise an event to signal the receipt of the SAP reply
    Private Sub NotifySAPReplyReceived(ByVal ReplyInfo As SAPReplyInfo)
        Dim ObsId As String

        ' Empties the whole queue on any reply, without matching ids against the reply's Id.
        SyncLock g_SentObsQueue
            Do While g_SentObsQueue.Count > 0
                ObsId = g_SentObsQueue.Dequeue()
            Loop
        End SyncLock

        ' Raised even when parsing left Id or the message fields empty.
        RaiseEvent ReplyReceivedFromSAP(ReplyInfo)
    End Sub

End Class
