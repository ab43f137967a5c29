Imports System.Net.Sockets
Imports System.Threading
Imports RFID_Label_Generator.My

' Needs the SAP stand-in on port 18001 (stubs/services.sh), its throughput level at most 100.
Public Class SapTests
    Implements IDisposable

    ''' <summary>
    ''' The tag hex that the SAP service accepts in these tests. The post and listener checks search
    ''' for it in the sent data.
    ''' </summary>
    Private Const Tag1 As String = "3074257BF7194E4000001A85"
    ''' <summary>
    ''' Handlers are attached per test instance and detached in Dispose, which xUnit calls after
    ''' each test, so Posts and Replies hold only the current test's events.
    ''' </summary>
    Private ReadOnly Sap As SAPAIIControl = SAPAIIControl.GetInstance()
    Private ReadOnly Posts As New List(Of SAPAIIControl.SAPPostInfo)
    Private ReadOnly Replies As New List(Of SAPAIIControl.SAPReplyInfo)

    Shared Sub New()
        TestSettings.Load()
    End Sub

    Public Sub New()
        AddHandler Sap.ObservationSentToSAP, AddressOf OnPost
        AddHandler Sap.ReplyReceivedFromSAP, AddressOf OnReply
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Sap.ObservationSentToSAP, AddressOf OnPost
        RemoveHandler Sap.ReplyReceivedFromSAP, AddressOf OnReply
    End Sub

    Private Sub OnPost(ByVal p As SAPAIIControl.SAPPostInfo)
        Posts.Add(p)
    End Sub

    Private Sub OnReply(ByVal r As SAPAIIControl.SAPReplyInfo)
        ' Adds are made under a lock on the list itself, because replies may be raised off the
        ' test thread while WaitFor polls Count.
        SyncLock Replies
            Replies.Add(r)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Polls every 50 ms for up to 10 seconds, then evaluates cond once more. A condition that
    ''' turns true right at the deadline still counts.
    ''' </summary>
    Private Shared Function WaitFor(ByVal cond As Func(Of Boolean)) As Boolean
        Dim t As DateTime = DateTime.Now.AddSeconds(10)
        Do Until cond() OrElse DateTime.Now > t
            Thread.Sleep(50)
        Loop
        Return cond()
    End Function

    ''' <summary>
    ''' True if a TCP connection to the loopback port succeeds, closed at once by Using; false on a
    ''' SocketException.
    ''' </summary>
    Private Shared Function Listening(ByVal port As Integer) As Boolean
        Try
            Using c As New TcpClient("127.0.0.1", port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    <Fact>
    Public Sub SendTagToSAP_PostsTheTagAndReportsIt()
        ' One send must report success and raise exactly one ObservationSentToSAP event carrying
        ' status 200.
        Assert.True(Sap.SendTagToSAP("ADD", "R1", "OBS1", Tag1))
        Dim p As SAPAIIControl.SAPPostInfo = Assert.Single(Posts)
        Assert.Equal(200, p.StatusCode)
        Assert.Equal("OBS1", p.ObsId)
        Assert.Contains(Tag1, p.Data)
    End Sub

    <Fact>
    Public Sub Post_RefusedOrUnreachable_ReturnsFalseWithStatus()
        ' A malformed tag is refused with 400, and the event is still raised, so Posts(0) exists.
        Assert.False(Sap.SendTagToSAP("ADD", "R1", "OBS2", "NOT-A-TAG"))
        Assert.Equal(400, Posts(0).StatusCode)
        Dim port As Integer = MySettings.Default.SAPAIIPort
        ' With the port set to 1 the post cannot connect. It returns False and reports
        ' InvalidPostStatusCode, and the port is restored in Finally.
        MySettings.Default.SAPAIIPort = 1
        Try
            Assert.False(Sap.SendTagToSAP("ADD", "R1", "OBS3", Tag1))
        Finally
            MySettings.Default.SAPAIIPort = port
        End Try
        Assert.Equal(MySettings.Default.InvalidPostStatusCode, Posts(1).StatusCode)
    End Sub

    <Fact>
    Public Sub SendTagsAndLoad_MissingEmptyOrUnequalLists_PostNothing()
        Dim one As New List(Of String) From {Tag1}
        Assert.False(Sap.SendTagsToSAP("ADD", "R1", "O", Nothing))
        Assert.False(Sap.SendTagsToSAP("ADD", "R1", "O", New List(Of String)))
        Assert.False(Sap.SendLoadToSAP("LOAD", "R1", "O", "D1", Nothing, one))
        Assert.False(Sap.SendLoadToSAP("LOAD", "R1", "O", "D1", one, Nothing))
        Assert.False(Sap.SendLoadToSAP("LOAD", "R1", "O", "D1", New List(Of String), New List(Of String)))
        ' Nothing, empty lists and lists of unequal length all return False without posting, so no
        ' event is raised.
        Assert.False(Sap.SendLoadToSAP("LOAD", "R1", "O", "D1", one, New List(Of String) From {Tag1, Tag1}))
        Assert.Empty(Posts)
    End Sub

    <Fact>
    Public Sub SendLoadToSAP_PostsTagAndContainerAsAPair()
        ' The pair overload puts the tag hex, the container hex and the document id into one post.
        Dim sscc As New SSCC96(0, SSCC96.LookupPartitionValue(7), 614141UL, 1234567890UL)
        Assert.True(Sap.SendLoadToSAP("LOAD", "R1", "OBS4", "D42", New SGTIN96(Tag1), sscc))
        Assert.Contains(Tag1, Posts(0).Data)
        Assert.Contains(sscc.HexString, Posts(0).Data)
        Assert.Contains("D42", Posts(0).Data)
    End Sub

    <Fact>
    Public Sub SendForceCompleteToSAP_PostsTheDocument()
        ' The posted data carries the ForceComplete resource text and the document id.
        Assert.True(Sap.SendForceCompleteToSAP("R1", "OBS5", "D42"))
        Assert.Contains(RFID_Label_Generator.My.Resources.ForceComplete, Posts(0).Data)
        Assert.Contains("D42", Posts(0).Data)
    End Sub

    <Fact>
    Public Sub Listener_ParsesReplies_RestartsAndStops()
        ' Two rounds prove the listener can be started again after it has been stopped.
        For round As Integer = 1 To 2
            Sap.StartBELMEDEXListener()
            Try
                Assert.True(WaitFor(Function() Listening(8001)))
                Assert.True(Sap.SendTagToSAP("ADD", "R7", "OBS-L" & round, Tag1))
                ' The lambda captures n, a value fixed for this round, rather than the loop
                ' variable.
                Dim n As Integer = round
                Assert.True(WaitFor(Function() Replies.Count = n))
            Finally
                Sap.StopBELMEDEXListener()
            End Try
            ' Each reply echoes the post's ObsId, reader and command, with message number 1.
            Dim r As SAPAIIControl.SAPReplyInfo = Replies(round - 1)
            Assert.Equal("OBS-L" & round, r.Id)
            Assert.Equal("R7", r.ReaderId)
            Assert.Equal("ADD", r.ExtCmd)
            Assert.Equal(1, r.MessageNum)
            Assert.Contains("ADD", r.Message)
            Assert.False(String.IsNullOrEmpty(r.MessageId))
        Next
        ' After the last stop port 8001 closes. A post made then yields no reply within a second,
        ' so the count stays at 2.
        Assert.True(WaitFor(Function() Not Listening(8001)))
        Sap.SendTagToSAP("ADD", "R7", "OBS-L3", Tag1)
        Thread.Sleep(1000)
        Assert.Equal(2, Replies.Count)
    End Sub

    <Fact>
    Public Sub Ping_ReportsThroughputRequest_UntilStopped()
        Dim ping As SAPPingControl = SAPPingControl.GetInstance()
        Dim changes As New List(Of Boolean)
        Dim h As SAPPingControl.StatusChangedDelegate = Sub(s) changes.Add(s)
        AddHandler ping.StatusChanged, h
        Try
            ' With a package count of 0, no status change is raised within 700 ms.
            MySettings.Default.IdocPackageCount = 0
            ping.Start()
            Thread.Sleep(700)
            Assert.Empty(changes)
            ' Raising the count to 100 must give exactly one change, to True, with Status also
            ' True.
            MySettings.Default.IdocPackageCount = 100
            Assert.True(WaitFor(Function() changes.Count = 1))
            Assert.True(changes(0) AndAlso ping.Status)
            ' Once stopped, dropping the count back to 0 raises no further change.
            ping.Stop()
            Thread.Sleep(500)
            MySettings.Default.IdocPackageCount = 0
            Thread.Sleep(700)
            Assert.Equal(1, changes.Count)
        Finally
            RemoveHandler ping.StatusChanged, h
            ' The handler is detached and the count is left at 1, even when an assert fails.
            MySettings.Default.IdocPackageCount = 1
        End Try
    End Sub
End Class
