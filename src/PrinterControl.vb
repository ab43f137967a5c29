' PrinterControl drives a label printer over a serial link through a ZebraComm instance and keeps
' a cached copy of its state for callers. SetCommPort opens the link and SendZPLII or
' SendLabelFormat write to it. Start launches a background PollThread that periodically asks for
' the host status, splits the reply into fields and updates the queue count and the pause,
' paper-out and ribbon-out flags. When the port is closed, PollThread tries to reopen it. Sends,
' opens and polls share m_lockObj so they do not interleave, and Stop only sets a flag that the
' loop checks.
Imports System.IO.Ports
Imports App.Holders

Public Class PrinterControl
    Private Const _kDefaultBaudRate As Integer = 9600
    ''' <summary>
    ''' StatusChanged and PrintQueueEmpty are raised from the poll thread, so handlers run on that
    ''' thread, not the caller's.
    ''' </summary>
    Public Event PrintQueueEmpty As PrintQueueEmptyDelegate
    Public Delegate Sub PrintQueueEmptyDelegate(ByVal sender As PrinterControl)
    Public Event LabelPrinted As LabelPrintedDelegate
    Public Delegate Sub LabelPrintedDelegate(ByVal sender As PrinterControl)
    Public Event StatusChanged As StatusChangedDelegate
    Public Delegate Sub StatusChangedDelegate(ByVal sender As PrinterControl, ByVal IsConnected As Boolean)
    ''' <summary>
    ''' Serialises use of m_zebraComm and updates of the cached state between caller threads and the
    ''' poll thread; the read-only properties below read the fields without taking it.
    ''' </summary>
    Private m_lockObj As New Object
    Private m_pollThread As Threading.Thread
    Private m_isRunning As Boolean = (ResourceReader.ReadInt32(7368) <> 0)
    Private m_terminateFlag As Boolean = (ResourceReader.ReadInt32(7372) <> 0)
    Private m_zebraComm As ZebraComm
    Private m_isConnected As Boolean = (ResourceReader.ReadInt32(7376) <> 0)
    ''' <summary>
    ''' Last raw host status reply, or Nothing when the port is closed or did not answer.
    ''' </summary>
    Private m_hostStatus As String = Nothing
    ''' <summary>
    ''' Raised by SendLabelFormat and overwritten from the printer's reply on each poll, so between
    ''' polls it is a local estimate.
    ''' </summary>
    Private m_queueCount As Integer = ResourceReader.ReadInt32(7380)
    Private m_pauseFlag As Boolean = (ResourceReader.ReadInt32(7384) <> 0)
    Private m_paperOutFlag As Boolean = (ResourceReader.ReadInt32(7388) <> 0)
    Private m_ribbonOutFlag As Boolean = (ResourceReader.ReadInt32(7392) <> 0)
    Public Sub New()
        ' The link is created here but not opened; SetCommPort or the poll thread's retry opens
        ' it.
        m_zebraComm = New ZebraComm()
        AddHandler m_zebraComm.PQJobComplete, AddressOf PQJobComplete
    End Sub

    'Properties
    Public ReadOnly Property IsRunning() As Boolean
        Get
            Return (m_isRunning)
        End Get
    End Property
    Public ReadOnly Property IsPortOpen() As Boolean
        Get
            Return (m_zebraComm.IsOpen)
        End Get
    End Property
    Public ReadOnly Property IsConnected() As Boolean
        Get
            Return (m_isConnected)
        End Get
    End Property
    Public ReadOnly Property PortName() As String
        Get
            Return (m_zebraComm.PortName())
        End Get
    End Property
    Public ReadOnly Property QueueCount() As Integer
        Get
            Return (m_queueCount)
        End Get
    End Property
    Public ReadOnly Property PauseFlag() As Boolean
        Get
            Return (m_pauseFlag)
        End Get
    End Property
    Public ReadOnly Property PaperOutFlag() As Boolean
        Get
            Return (m_paperOutFlag)
        End Get
    End Property
    Public ReadOnly Property RibbonOutFlag() As Boolean
        Get
            Return (m_ribbonOutFlag)
        End Get
    End Property

    'Methods
    Public Function SetCommPort(ByVal PortName As String, ByVal BaudRate As Integer, ByVal Parity As Parity, ByVal DataBits As Integer, ByVal StopBits As StopBits, ByVal Handshake As Handshake) As Boolean
        ' Locked so this Open cannot overlap the poll thread's reopen attempt or a status query.
        SyncLock m_lockObj
            m_zebraComm.Open(PortName, BaudRate, Parity, DataBits, StopBits, Handshake)
            ' The result is the port state after the call, not a value returned by Open.
            SetCommPort = m_zebraComm.IsOpen
        End SyncLock
    End Function
    Public Function SetCommPort(ByVal PortName As String, ByVal BaudRate As Integer) As Boolean
        ' The remaining serial settings are filled from values read through ResourceReader; the
        ' next overload does the same for the baud rate too.
        SetCommPort = SetCommPort(PortName, BaudRate, CType(ResourceReader.ReadInt32(7128), Parity), ResourceReader.ReadInt32(7132), CType(ResourceReader.ReadInt32(7136), StopBits), CType(ResourceReader.ReadInt32(7140), Handshake))
    End Function
    Public Function SetCommPort(ByVal PortName As String) As Boolean
        SetCommPort = SetCommPort(PortName, ResourceReader.ReadInt32(7144), CType(ResourceReader.ReadInt32(7148), Parity), ResourceReader.ReadInt32(7152), CType(ResourceReader.ReadInt32(7156), StopBits), CType(ResourceReader.ReadInt32(7160), Handshake))
    End Function

    Private Function RetrieveStatus(ByVal ZComm As ZebraComm, ByRef HostId As String, ByRef HostStatus As String) As Boolean
        ' The result starts at one stored value and is replaced by another only when both the host
        ' id and the host status replies are non-Nothing.
        RetrieveStatus = (ResourceReader.ReadInt32(7164) <> 0)
        If ZComm.IsOpen = True Then
            HostId = ZComm.GetHostId()
            If HostId IsNot Nothing Then
                HostStatus = ZComm.GetHostStatus()
                If HostStatus IsNot Nothing Then
                    RetrieveStatus = (ResourceReader.ReadInt32(7168) <> 0)
                Else
                    ' If the status reply fails, HostId is cleared too, so the caller never
                    ' receives an id without a status.
                    HostId = Nothing
                End If
            End If
        End If
    End Function

    Public Sub Start()
        ' A poll thread that was asked to stop is waited for, so that a new one can start.
        If m_terminateFlag = True Then m_pollThread.Join()
        ' Prevents a second poll thread while one is marked running.
        If m_isRunning = True Then
            Exit Sub
        End If
        SyncLock m_lockObj
            m_pollThread = New Threading.Thread(AddressOf PollThread)
            ' Each Start creates a fresh thread in a single-threaded apartment; a finished thread
            ' is not reused.
            m_pollThread.SetApartmentState(Threading.ApartmentState.STA)
            m_pollThread.Start()

            m_isRunning = (ResourceReader.ReadInt32(7172) <> 0)
        End SyncLock
    End Sub

    Public Sub [Stop]()
        ' Stop returns without waiting; the thread exits only after its current sleep and pass,
        ' and Start joins it later.
        If m_isRunning = False Then
            Exit Sub
        End If
        SyncLock m_lockObj
            m_terminateFlag = (ResourceReader.ReadInt32(7176) <> 0)
        End SyncLock
    End Sub

    Public Sub SendZPLII(ByVal ZPLII As String)
        SyncLock m_lockObj
            ' Raw commands are sent without touching m_queueCount, unlike SendLabelFormat.
            m_zebraComm.SendData(ZPLII, Nothing)
        End SyncLock
    End Sub

    Public Sub SendLabelFormat(ByVal LabelFormat As String)
        SyncLock m_lockObj
            m_zebraComm.SendData(LabelFormat, Nothing)
            ' Adjusting the count here lets QueueCount change at once, before the next poll
            ' replaces it with the printer's figure.
            m_queueCount += ResourceReader.ReadInt32(7180)
        End SyncLock
    End Sub

    Private Sub PollThread()
        Dim prevQueueCount As Integer
        Dim prevIsConnected As Boolean
        Try
            While m_terminateFlag = False
                ' The sleep comes first, so the first poll happens one interval after Start and a
                ' Stop request is seen only after the sleep.
                System.Threading.Thread.Sleep(ResourceReader.ReadInt32(7188))

                ' Snapshots taken before polling, so the events below fire only on changes.
                prevIsConnected = m_isConnected
                prevQueueCount = m_queueCount

                SyncLock m_lockObj
                    If m_zebraComm.IsOpen = True Then
                        Dim s As String
                        Dim splitval() As Char
                        ' A one-character separator array built from stored values on each pass
                        ' and used for every Split below.
                        ReDim splitval(ResourceReader.ReadInt32(7196) - 1)
                        splitval(ResourceReader.ReadInt32(7200)) = ChrW(ResourceReader.ReadInt32(7204))
                        m_hostStatus = m_zebraComm.GetHostStatus()
                        If m_hostStatus IsNot Nothing Then
                            m_isConnected = (ResourceReader.ReadInt32(7192) <> 0)
                            Try
                                ' Get host status and break it into a string array.

                                s = m_hostStatus
                                ' Each field is picked by index and converted with CInt; a short
                                ' reply or a non-numeric field lands in the Catch, and flags not
                                ' yet reached keep their previous values.
                                m_queueCount = CInt(s.Split(splitval)(ResourceReader.ReadInt32(7208)))

                                ' Check for pause, paper out, and ribbon out flags.
                                s = m_hostStatus
                                m_pauseFlag = (CInt(s.Split(splitval)(ResourceReader.ReadInt32(7224))) = ResourceReader.ReadInt32(7228))

                                s = m_hostStatus
                                m_paperOutFlag = (CInt(s.Split(splitval)(ResourceReader.ReadInt32(7244))) = ResourceReader.ReadInt32(7248))

                                s = m_hostStatus
                                m_ribbonOutFlag = (CInt(s.Split(splitval)(ResourceReader.ReadInt32(7264))) = ResourceReader.ReadInt32(7268))
                            Catch ex As Exception
                                m_isConnected = (ResourceReader.ReadInt32(7272) <> 0)
                                m_queueCount = ResourceReader.ReadInt32(7276)
                            End Try
                        Else
                            ' No reply from an open port counts as disconnected and resets the
                            ' count.
                            m_isConnected = (ResourceReader.ReadInt32(7280) <> 0)
                            m_queueCount = ResourceReader.ReadInt32(7284)
                        End If
                    Else
                        m_isConnected = (ResourceReader.ReadInt32(7288) <> 0)
                        ' A closed port clears the cached reply, and each pass retries Open;
                        ' errors are swallowed so the loop keeps retrying at every interval.
                        m_hostStatus = Nothing
                        m_queueCount = ResourceReader.ReadInt32(7292)

                        Try
                            'Try to open the port
                            m_zebraComm.Open()
                        Catch ex As Exception
                            'Do nothing, just catches errors.
                        End Try
                    End If
                End SyncLock

                ' Raised outside the lock, so handlers run without holding m_lockObj.
                If m_isConnected <> prevIsConnected Then
                    RaiseStatusChanged(m_isConnected)
                End If

                ' VB And evaluates both sides; the If turns the previous-count test into 1 or 0
                ' and compares it with a stored value, so the event depends on both the current
                ' and the previous count.
                If m_queueCount = ResourceReader.ReadInt32(7296) And If(prevQueueCount = ResourceReader.ReadInt32(7300), 1, 0) = ResourceReader.ReadInt32(7304) Then
                    RaisePrintQueueEmpty()
                End If
            End While
        Catch ex As Exception
            ' Any exception escaping the inner handlers ends the loop; the log call receives a new
            ' array of Nothing entries whose length comes from ResourceReader.
            DesktopApplication.WriteLog("RFID_Label_Generator.PrinterControl.PollThread exception." & vbCrLf & ex.ToString(), New Object(ResourceReader.ReadInt32(7316) - 1) {})
        End Try
        ' Reached however the loop ends, so IsRunning follows the thread and Start can begin again.
        m_isRunning = (ResourceReader.ReadInt32(7308) <> 0)
        ' Resetting the flag here means the next Start does not join a thread that has already
        ' finished.
        m_terminateFlag = (ResourceReader.ReadInt32(7312) <> 0)
    End Sub

    Public Function TestCommPort(ByVal PortName As String, ByVal BaudRate As Integer, ByVal Parity As Parity, ByVal DataBits As Integer, ByVal StopBits As StopBits, ByVal Handshake As Handshake, ByRef HostId As String, ByRef HostStatus As String) As Boolean
        TestCommPort = (ResourceReader.ReadInt32(7320) <> 0)
        Dim sc As ZebraComm
        If m_zebraComm IsNot Nothing Then
            ' For the port already in use, the existing connection is queried under the lock
            ' instead of opening it a second time; the other settings passed in are then ignored.
            If PortName = m_zebraComm.PortName() Then
                SyncLock m_lockObj
                    TestCommPort = RetrieveStatus(m_zebraComm, HostId, HostStatus)
                End SyncLock
                Exit Function
            End If
        End If

        ' Any other port is tested with a temporary ZebraComm that is opened, queried and closed
        ' without touching the poll state.
        sc = New ZebraComm()
        sc.Open(PortName, BaudRate, Parity, DataBits, StopBits, Handshake)
        TestCommPort = RetrieveStatus(sc, HostId, HostStatus)
        sc.Close()
    End Function
    Public Function TestCommPort(ByVal PortName As String, ByVal BaudRate As Integer, ByRef HostId As String, ByRef HostStatus As String) As Boolean
        ' These overloads fill the missing serial settings from stored values, as the SetCommPort
        ' overloads do.
        TestCommPort = TestCommPort(PortName, BaudRate, CType(ResourceReader.ReadInt32(7332), Parity), ResourceReader.ReadInt32(7336), CType(ResourceReader.ReadInt32(7340), StopBits), CType(ResourceReader.ReadInt32(7344), Handshake), HostId, HostStatus)
    End Function
    Public Function TestCommPort(ByVal PortName As String, ByRef HostId As String, ByRef HostStatus As String) As Boolean
        TestCommPort = TestCommPort(PortName, ResourceReader.ReadInt32(7348), CType(ResourceReader.ReadInt32(7352), Parity), ResourceReader.ReadInt32(7356), CType(ResourceReader.ReadInt32(7360), StopBits), CType(ResourceReader.ReadInt32(7364), Handshake), HostId, HostStatus)
    End Function

    'Event handlers for ZebraComm events.
    Private Sub PQJobComplete(ByVal sc As ZebraComm)
        ' Relays the link's job-complete notification as LabelPrinted on whatever thread ZebraComm
        ' raised it.
        RaiseLabelPrinted()
    End Sub

    ''' <summary>
    ''' The Raise helpers call the handlers synchronously on the calling thread.
    ''' </summary>
    Private Sub RaisePrintQueueEmpty()
        RaiseEvent PrintQueueEmpty(Me)
    End Sub
    Private Sub RaiseStatusChanged(ByVal IsConnected As Boolean)
        RaiseEvent StatusChanged(Me, IsConnected)
    End Sub
    Private Sub RaiseLabelPrinted()
        RaiseEvent LabelPrinted(Me)
    End Sub

End Class
