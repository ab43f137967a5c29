' Drives a label printer over a serial port: callers configure and open the port, then each query
' clears the reply queue, sends a text command and waits in GetReply for a reply. Incoming bytes
' arrive on the port's event thread in port_DataReceived, and ProcessReceivedData splits them into
' two streams. Framed messages go into the locked reply queue that GetReply reads. Unframed lines
' go to ProcessPQIncoming, which raises PQJobComplete for a paper-out error and logs other lines.
' A non-error line also makes RxHistoryLogger write the recent raw bytes to a hex dump file on a
' thread-pool thread.
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports System.Threading
Imports App.Holders

Public Class ZebraComm
    Private mSerialPort As SerialPort
    Private mLock As New Object()
    Private mReplyAvailable As Boolean
    ''' <summary>
    ''' Non-null only while inside a framed message, and that null or non-null state decides whether
    ''' text bytes join the reply or the unframed line.
    ''' </summary>
    Private mCurrentIncomingMessage As StringBuilder = Nothing
    ''' <summary>
    ''' Collects text bytes that arrive outside any framed message, until a line-end byte hands them
    ''' to ProcessPQIncoming.
    ''' </summary>
    Private mCurrentIncomingPQ As StringBuilder = Nothing
    ''' <summary>
    ''' Shared between the port's event thread, which enqueues, and the calling thread, which clears
    ''' and dequeues; access locks on the queue object itself.
    ''' </summary>
    Private mQueue As Queue(Of String)
    Private mLastLoggedIncomingError As String = Nothing
    Private mDefaultEncoding As Encoding
    ''' <summary>
    ''' Keeps a bounded history of every received byte, whatever its value, for the dump file.
    ''' </summary>
    Private mRxHistory As New RxHistoryLogger


    ''' <summary>
    ''' Serial settings, queue capacity and the code page for text come from resource-stored
    ''' integers. The port name keeps the SerialPort default until SetPortConfig or the configuring
    ''' Open overload sets it.
    ''' </summary>
    Public Sub New()
        mSerialPort = New SerialPort()
        mSerialPort.BaudRate = ResourceReader.ReadInt32(9688)
        mSerialPort.Parity = CType(ResourceReader.ReadInt32(9692), Parity)
        mSerialPort.DataBits = ResourceReader.ReadInt32(9696)
        mSerialPort.StopBits = CType(ResourceReader.ReadInt32(9700), StopBits)
        mSerialPort.Handshake = CType(ResourceReader.ReadInt32(9704), Handshake)
        mQueue = New Queue(Of String)(ResourceReader.ReadInt32(9708))
        mDefaultEncoding = Encoding.GetEncoding(ResourceReader.ReadInt32(9712))
    End Sub

    Public Event PQJobComplete As PQJobCompleteDelegate

    Public ReadOnly Property PortName() As String
        Get
            Return mSerialPort.PortName
        End Get
    End Property

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return mSerialPort.IsOpen
        End Get
    End Property

    ''' <summary>
    ''' A property that rejects its value throws, and the catch discards that exception. Settings
    ''' assigned before the failing one stay applied, and the rest keep their old values.
    ''' </summary>
    Public Sub SetPortConfig(PortName As String, BaudRate As Integer, Parity As Parity, DataBits As Integer, StopBits As StopBits, Handshake As Handshake)

        Try

            mSerialPort.PortName = PortName
            mSerialPort.BaudRate = BaudRate
            mSerialPort.Parity = Parity
            mSerialPort.DataBits = DataBits
            mSerialPort.StopBits = StopBits
            mSerialPort.Handshake = Handshake

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Closes an already open port first, because SerialPort.Open throws on a port that is open,
    ''' then reopens it with the current settings.
    ''' </summary>
    Public Sub Open()

        SyncLock (mLock)

            If mSerialPort.IsOpen Then
                mSerialPort.Close()
            End If

            ' Removing before adding leaves exactly one subscription however often Open runs, and
            ' removing a handler that is not attached does nothing.
            RemoveHandler mSerialPort.DataReceived, AddressOf port_DataReceived
            AddHandler mSerialPort.DataReceived, AddressOf port_DataReceived

            ' An open failure is swallowed, so callers learn of it only through IsOpen; the query
            ' methods throw "Port Not Open" in that case.
            Try

                mSerialPort.Open()

            Catch ex As Exception


            End Try

            mReplyAvailable = (ResourceReader.ReadInt32(9512) <> 0)

        End SyncLock

    End Sub

    ''' <summary>
    ''' Settings are applied between closing and reopening, because SerialPort rejects a PortName
    ''' change while the port is open.
    ''' </summary>
    Public Sub Open(PortName As String, BaudRate As Integer, Parity As Parity, DataBits As Integer, StopBits As StopBits, Handshake As Handshake)

        SyncLock (mLock)

            If mSerialPort.IsOpen Then
                mSerialPort.Close()
            End If

            SetPortConfig(PortName, BaudRate, Parity, DataBits, StopBits, Handshake)

            RemoveHandler mSerialPort.DataReceived, AddressOf port_DataReceived
            AddHandler mSerialPort.DataReceived, AddressOf port_DataReceived

            Try

                mSerialPort.Open()

            Catch ex As Exception

            End Try

            mReplyAvailable = (ResourceReader.ReadInt32(9516) <> 0)

        End SyncLock

    End Sub

    Public Sub Close()
        If mSerialPort.IsOpen Then
            mSerialPort.Close()
        End If
        RemoveHandler mSerialPort.DataReceived, AddressOf port_DataReceived
    End Sub

    ''' <summary>
    ''' Throws only when the port is closed. A timeout or any other exception gives Nothing.
    ''' </summary>
    Public Function GetHostId() As String


        Dim HostId As String = Nothing

        If (Not (Me.IsOpen)) Then
            Throw New Exception("Port Not Open")
        End If

        Try

            ' Clearing first makes the next dequeued reply belong to this request, not to earlier
            ' or unsolicited traffic.
            SyncLock mQueue
                mQueue.Clear()
            End SyncLock
            Me.SendData("~HI", Nothing)
            HostId = Me.GetReply(ResourceReader.ReadInt32(9520))
        Catch ex As Exception

        End Try

        Return HostId
    End Function

    ''' <summary>
    ''' The status arrives as three framed replies, and each is awaited only if the one before it
    ''' came. For example, if "a" and "b" arrive and the third times out, the result is "a,b,",
    ''' because concatenating Nothing gives an empty string. If the first reply is missing, the
    ''' result is Nothing.
    ''' </summary>
    Public Function GetHostStatus() As String

        Dim ErrorCode As String = Nothing
        Dim PrintedLabels As String = Nothing
        Dim LabelsInMemory As String = Nothing

        If Not Me.IsOpen Then
            Throw New Exception("Port Not Open")

        End If

        Try
            SyncLock mQueue
                mQueue.Clear()
            End SyncLock

            Me.SendData("~HS", Nothing)


            ErrorCode = Me.GetReply(ResourceReader.ReadInt32(9524))

            If (ErrorCode IsNot Nothing) Then

                PrintedLabels = Me.GetReply(ResourceReader.ReadInt32(9528))

            End If

            If (PrintedLabels IsNot Nothing) Then
                LabelsInMemory = Me.GetReply(ResourceReader.ReadInt32(9532))
            End If
        Catch ex As Exception

        End Try

        Dim Status As String = Nothing

        If (ErrorCode IsNot Nothing) Then

            Status = ErrorCode & "," & PrintedLabels & "," & LabelsInMemory

        End If

        Return Status
    End Function

    ''' <summary>
    ''' Sends the configuration command wrapped in ^XA/^XZ and returns the single framed reply, or
    ''' Nothing on timeout.
    ''' </summary>
    Public Function GetConfig() As String

        Dim Config As String = Nothing

        If (Not (Me.IsOpen)) Then
            Throw New Exception("Port Not Open")

        End If

        Try

            SyncLock mQueue
                mQueue.Clear()
            End SyncLock

            Me.SendData("^XA~WC^XZ", Nothing)

            Config = Me.GetReply(ResourceReader.ReadInt32(9560))

        Catch ex As Exception

        End Try

        Return Config

    End Function

    ''' <summary>
    ''' Without an encoding argument, the constructor's code page is used. Bytes go out in slices
    ''' with a sleep after each, and Math.Min trims the last slice. For example, a 10-byte buffer
    ''' written in 4-byte slices at offsets 0, 4 and 8 gives writes of 4, 4 and 2 bytes.
    ''' </summary>
    Public Sub SendData(data As String, Optional encoding As Encoding = Nothing)

        If encoding Is Nothing Then encoding = mDefaultEncoding

        Dim Rawbuf = encoding.GetBytes(data)

        mSerialPort.WriteTimeout = ResourceReader.ReadInt32(9564)

        ' A write timeout ends the loop inside this catch, so the remaining slices are not sent
        ' and the caller is not told.
        Try


            For i = ResourceReader.ReadInt32(9568) To Rawbuf.Length - ResourceReader.ReadInt32(9572) Step ResourceReader.ReadInt32(9584)

                Dim Chunk = Math.Min(ResourceReader.ReadInt32(9576), Rawbuf.Length - i)


                mSerialPort.Write(Rawbuf, i, Chunk)

                Threading.Thread.Sleep(ResourceReader.ReadInt32(9580))

            Next


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Writes the whole array in one call with its own resource-stored timeout; failures are
    ''' swallowed.
    ''' </summary>
    Public Sub SendData(data() As Byte)

        ' DO NOT USE FOR COMMAND TO PRINTER
        ' Make sure that you create an ETX command as the last bytes of the data command
        mSerialPort.WriteTimeout = ResourceReader.ReadInt32(9588)

        Try
            mSerialPort.Write(data, ResourceReader.ReadInt32(9592), data.Length)

        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' A timer sets the event after millisecondsTimeout. While the queue count stays at the
    ''' resource-stored value, the loop waits on that event. If the event is signalled first, the
    ''' method returns Nothing. Otherwise it returns the oldest queued reply, so replies come back
    ''' in arrival order.
    ''' </summary>
    Public Function GetReply(Optional ByVal millisecondsTimeout As Integer = 2000) As String

        Dim ReplyAvailable As New AutoResetEvent(ResourceReader.ReadInt32(9596) <> 0)
        Dim Timer As New Threading.Timer(AddressOf TimerThreadCallback, ReplyAvailable, millisecondsTimeout, ResourceReader.ReadInt32(9600))

        While (mQueue.Count = ResourceReader.ReadInt32(9616))

            If (ReplyAvailable.WaitOne(ResourceReader.ReadInt32(9604), ResourceReader.ReadInt32(9608) <> 0)) Then

                mReplyAvailable = (ResourceReader.ReadInt32(9612) <> 0)
                Timer.Dispose()

                Return Nothing

            End If

        End While

        Timer.Dispose()

        SyncLock mQueue
            Return mQueue.Dequeue()
        End SyncLock

    End Function

    ''' <summary>
    ''' Runs on a thread-pool thread. The state is the event that GetReply passed to the timer.
    ''' </summary>
    Private Sub TimerThreadCallback(state As Object)

        Dim ReplyAvailable As AutoResetEvent = TryCast(state, AutoResetEvent)
        If (ReplyAvailable IsNot Nothing) Then

            ReplyAvailable.Set()

        End If

    End Sub

    ''' <summary>
    ''' Runs on the SerialPort's secondary thread. Buffered bytes are read block by block while
    ''' BytesToRead is above a resource threshold. Each block's actual count is passed on, so stale
    ''' bytes left in buf from a longer earlier read are not parsed. Exceptions are logged instead
    ''' of leaving the handler.
    ''' </summary>
    Private Sub port_DataReceived(sender As Object, e As SerialDataReceivedEventArgs)

        Try

            ' Events from any port other than the one this instance owns are ignored.
            If (TryCast(sender, SerialPort) Is mSerialPort) Then


                mReplyAvailable = (ResourceReader.ReadInt32(9620) <> 0)

                Dim buf As Byte() = New Byte(ResourceReader.ReadInt32(9624) - 1) {}

                While (mSerialPort.BytesToRead > ResourceReader.ReadInt32(9632))


                    Dim BytesRead = mSerialPort.Read(buf, ResourceReader.ReadInt32(9628), buf.Length)

                    ProcessReceivedData(buf, BytesRead)

                End While

            End If


        Catch ex As Exception

            DesktopApplication.WriteLog(StringResourceReader.ReadString(40392) & ex.Message, New Object(ResourceReader.ReadInt32(9636) - 1) {})

        End Try
    End Sub

    ''' <summary>
    ''' Each byte is stored in the history, then classified by the first Case it matches, and values
    ''' matching no Case are dropped. For example, start, 'O', 'K', end queues "OK", while 'E', 'R',
    ''' 'R', line-end hands "ERR" to ProcessPQIncoming.
    ''' </summary>
    Private Sub ProcessReceivedData(buf As Byte(), length As Integer)

        For i As Integer = ResourceReader.ReadInt32(9640) To length - ResourceReader.ReadInt32(9644) Step ResourceReader.ReadInt32(9672)

            Dim [byte] = buf(i)

            mRxHistory.Store([byte])

            Select Case ([byte])

                ' A start byte flushes any unfinished message to the queue before a new one
                ' begins, so a missing end byte does not lose text.
                Case ResourceReader.ReadInt32(9648)

                    If mCurrentIncomingMessage IsNot Nothing Then Me.ProcessMessage(mCurrentIncomingMessage.ToString())

                    mCurrentIncomingMessage = New StringBuilder()

                ' An end byte with no open message leaves the state unchanged.
                Case ResourceReader.ReadInt32(9652)

                    If mCurrentIncomingMessage IsNot Nothing Then Me.ProcessMessage(mCurrentIncomingMessage.ToString())

                    mCurrentIncomingMessage = Nothing

                ' Inside a message, line-end bytes are kept as text. Outside a message, a line-end
                ' with no pending text does nothing, so back-to-back line-end bytes yield one
                ' line, not an empty one.
                Case ResourceReader.ReadInt32(9656), ResourceReader.ReadInt32(9660)

                    If mCurrentIncomingMessage IsNot Nothing Then
                        mCurrentIncomingMessage.Append(ChrW([byte]))

                    ElseIf (mCurrentIncomingPQ IsNot Nothing) Then
                        mLastLoggedIncomingError = mCurrentIncomingPQ.ToString()
                        mCurrentIncomingPQ = Nothing
                        ProcessPQIncoming(mLastLoggedIncomingError)

                    End If


                Case ResourceReader.ReadInt32(9664) To ResourceReader.ReadInt32(9668)

                    If mCurrentIncomingMessage IsNot Nothing Then
                        mCurrentIncomingMessage.Append(ChrW([byte]))

                    Else
                        If (mCurrentIncomingPQ Is Nothing) Then mCurrentIncomingPQ = New StringBuilder()
                        mCurrentIncomingPQ.Append(ChrW([byte]))

                    End If
            End Select
        Next

    End Sub

    Private Sub ProcessMessage(message As String)

        ' The reply queue is bounded. When it is full, the oldest reply is dropped so the newest
        ' one is always kept. The queue is locked, as the caller's thread clears and reads it.
        SyncLock mQueue
            If (mQueue.Count >= ResourceReader.ReadInt32(9676)) Then
                mQueue.Dequeue()
            End If

            mQueue.Enqueue(message)
        End SyncLock

    End Sub

    ''' <summary>
    ''' Both Contains checks are ordinal and case-sensitive. An "ERROR:" line with "PAPER OUT"
    ''' raises PQJobComplete, and any other error is only logged. A line without "ERROR:" is logged
    ''' and triggers the history dump.
    ''' </summary>
    Private Sub ProcessPQIncoming(selectedentry As String)

        If selectedentry.Contains("ERROR:") Then

            If selectedentry.Contains("PAPER OUT") Then
                OnPQJobComplete()

            Else

                DesktopApplication.WriteLog("Error Detected From Printer: " & selectedentry, New Object(ResourceReader.ReadInt32(9680) - 1) {})

            End If

        Else

            DesktopApplication.WriteLog("Printer: " & selectedentry, New Object(ResourceReader.ReadInt32(9684) - 1) {})

            mRxHistory.WriteToFile()

        End If

    End Sub

    ''' <summary>
    ''' Raised on the serial port's event thread, so handlers run there and not on the caller's
    ''' thread.
    ''' </summary>
    Private Sub OnPQJobComplete()
        RaiseEvent PQJobComplete(Me)
    End Sub

    ''' <summary>
    ''' Holds the most recent received bytes and turns a snapshot of them into a hex dump file.
    ''' </summary>
    Public Class RxHistoryLogger

        Private Const CleanupAtEntryCount As Integer = 5000

        Private mQueue As New Queue(Of Byte)()

        Public Sub Store(b As Byte)
            ' After this loop the count is at most the resource limit, and after the enqueue at
            ' most one more; a limit of N keeps up to N + 1 bytes.
            While (mQueue.Count > ResourceReader.ReadInt32(9716))
                mQueue.Dequeue()

            End While


            mQueue.Enqueue(b)

        End Sub

        ''' <summary>
        ''' Copies the queue into an array sized from its count, then formats and writes the array
        ''' on a thread-pool thread. The receive thread can therefore keep calling Store while the
        ''' file is written.
        ''' </summary>
        Public Sub WriteToFile()

            Dim buf As Byte() = New Byte(mQueue.Count - ResourceReader.ReadInt32(9720)) {}

            mQueue.CopyTo(buf, ResourceReader.ReadInt32(9728))

            ThreadPool.QueueUserWorkItem(AddressOf CompletePQJobTestDump, buf)

        End Sub

        ''' <summary>
        ''' Builds a header with the current time, then rows that each hold a hex column and a text
        ''' column and end with a comma. Bytes outside the resource-defined printable range appear
        ''' as a placeholder string. The dump is appended to a time-stamped file under C:\LabelData.
        ''' </summary>
        Private Sub CompletePQJobTestDump(state As Object)

            Dim ba As Byte() = TryCast(state, Byte())
            If (ba Is Nothing) Then

                Exit Sub
            End If

            Try

                Dim sDirectory As String = "C:\LabelData"
                Dim sFilePrefix As String = StringResourceReader.ReadString(40664)
                Dim d As Date = Now()
                Dim sFile As String = sFilePrefix & StringResourceReader.ReadString(1540) & d.ToString(StringResourceReader.ReadString(1543)) & StringResourceReader.ReadString(1564)

                Dim sOutput As String = ""
                Dim sHexLine As String = ""
                Dim sTextLine As String = ""

                sOutput = sOutput & StringResourceReader.ReadString(40683) & d.ToString(StringResourceReader.ReadString(1573)) & StringResourceReader.ReadString(40754)

                Dim theByte As Byte

                For i As Integer = ResourceReader.ReadInt32(9732) To ba.Length - ResourceReader.ReadInt32(9736) Step ResourceReader.ReadInt32(9796)

                    ' When the index meets the resource-defined row condition, except at the
                    ' excluded index, the finished row is appended and both columns restart.
                    If i Mod ResourceReader.ReadInt32(9740) = ResourceReader.ReadInt32(9744) And Not (i = ResourceReader.ReadInt32(9748)) Then
                        sOutput = sOutput & sHexLine & StringResourceReader.ReadString(40904) & sTextLine & ","
                        sHexLine = ""
                        sTextLine = ""
                    End If

                    theByte = ba(i)

                    sHexLine = sHexLine & theByte.ToString(StringResourceReader.ReadString(188)) & StringResourceReader.ReadString(1540)

                    If Not (ResourceReader.ReadInt32(9780) > theByte) And Not (theByte > ResourceReader.ReadInt32(9788)) Then
                        sTextLine = sTextLine & ChrW(theByte)
                    Else
                        sTextLine = sTextLine & StringResourceReader.ReadString(38935)
                    End If

                Next

                ' Pads the last, possibly partial, hex column to a fixed width before its text
                ' column is added.
                sHexLine = sHexLine.PadRight(ResourceReader.ReadInt32(9800), ChrW(ResourceReader.ReadInt32(9804)))

                sOutput = sOutput & sHexLine & StringResourceReader.ReadString(40904) & sTextLine & ","

                If Not sDirectory.EndsWith("\") Then
                    sDirectory = sDirectory & "\"
                End If

                ' CreateDirectory also creates any missing parent folders.
                If (Not System.IO.Directory.Exists(sDirectory)) Then
                    System.IO.Directory.CreateDirectory(sDirectory)
                End If

                ' A Static local in an instance method exists once per logger instance. It
                ' serializes appends from that logger's overlapping work items.
                Static fileLock As Object = New Object()

                SyncLock fileLock
                    File.AppendAllText(sDirectory & sFile, sOutput)
                End SyncLock

            Catch ex As Exception
                DesktopApplication.WriteLog(StringResourceReader.ReadString(40909) & ex.Message, New Object(ResourceReader.ReadInt32(9848) - 1) {})

            End Try

        End Sub

    End Class

    ''' <summary>
    ''' Handlers receive the ZebraComm instance that raised the event.
    ''' </summary>
    Public Delegate Sub PQJobCompleteDelegate(sender As ZebraComm)


End Class
