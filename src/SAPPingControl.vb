' Runs a single shared background thread that repeatedly calls a SOAP status ping, then exposes
' the reply as a Boolean Status. Start and Stop coordinate with that thread under PingLock through
' the IsActive and DoStop flags, and the thread itself resets both flags when it leaves its loop.
' A change of status raises StatusChanged on the ping thread, not on the UI thread, so handlers
' run there. Any failure of the ping call, or any other exception on the thread, exits the
' application.
Imports System.Threading
Imports RFID_Label_Generator.BELMEDEX_Ping
Imports Application = System.Windows.Forms.Application

Public Class SAPPingControl

    Delegate Sub StatusChangedDelegate(ByVal NewStatus As Boolean)
    Event StatusChanged As StatusChangedDelegate

    Private ReadOnly PingHelper As Z_BELMEDEX_STATUS_PING_INService = New Z_BELMEDEX_STATUS_PING_INService
    Private ReadOnly PingLock As Object = New Object
    Private PingThread As System.Threading.Thread

#Region "State machine vars"
    Private IsActive As Boolean = False
    Private DoStop As Boolean = False
    Private _Status As Boolean = False
#End Region


    Private Shared ReadOnly TheInstance As SAPPingControl = New SAPPingControl
    Private Sub New()
        ' singleton application
    End Sub
    Public Shared Function GetInstance() As SAPPingControl
        Return TheInstance
    End Function


    ''' <summary>
    ''' A second Start while the thread is still running is ignored, because only the thread itself
    ''' clears IsActive. A thread still winding down after Stop is waited for, then a new one starts.
    ''' </summary>
    Public Sub Start()
        SyncLock PingLock
            ' Join waits for the old thread to finish its current sleep and ping, so a restart can
            ' take up to one poll interval.
            If DoStop Then PingThread.Join()
            If IsActive Then
                Exit Sub
            End If
            PingThread = New Thread(AddressOf PingTask)
            PingThread.Name = "SAPPing"
            PingThread.IsBackground = True
            PingThread.Start()
            IsActive = True
        End SyncLock
    End Sub
    ''' <summary>
    ''' Stop only sets the flag, and the thread leaves its loop after its current sleep and ping.
    ''' </summary>
    Public Sub [Stop]()
        SyncLock PingLock
            If Not IsActive Then
                Exit Sub
            End If
            DoStop = True
        End SyncLock
    End Sub
    Public ReadOnly Property Status As Boolean
        Get
            Return _Status
        End Get
    End Property

    Private Sub PingTask()
        Try
            While Not DoStop
                ' The sleep comes before each ping, so the first status arrives one full poll
                ' interval after Start.
                Thread.Sleep(My.Settings.SAPPingThread_PollInterval)
                Dim Reply As String = Nothing
                Try
                    Dim IdocCount As Integer = GetIdocCount()
                    Reply = PingHelper.StatusPingIn( _
                        "CONN", "CP03600600_INT01", Now.ToString("yyyyMMdd"), CStr(IdocCount))
                Catch ex As Exception
                    Application.Exit()
                End Try
                Dim OldStatus As Boolean = _Status
                ' Only a case-insensitive "Throughput_request" reply counts as true, so any other
                ' reply gives False.
                _Status = (Reply IsNot Nothing AndAlso String.Equals(Reply, "Throughput_request", StringComparison.OrdinalIgnoreCase) = True)
                If _Status <> OldStatus Then
                    OnStatusChanged(_Status)
                End If
            End While

            ' Clearing both flags here lets a later Start create a new thread.
            IsActive = False
            DoStop = False
        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.MsgBox_Message_UnexpectedEx, ex.ToString), _
                My.Resources.MsgBox_Title_Error)
            Application.Exit()
        End Try
    End Sub

    Private Function GetIdocCount() As Integer
        ' Between 06:15 and 07:14, both ends included, the reported count is five times the
        ' configured package count, for example 40 instead of 8.
        If CInt(Now.ToString("HH")) = 6 AndAlso CInt(Now.ToString("mm")) >= 15 AndAlso CInt(Now.ToString("mm")) <= 59 Then
            Return My.Settings.IdocPackageCount * 5
        End If
        If CInt(Now.ToString("HH")) = 7 AndAlso CInt(Now.ToString("mm")) >= 0 AndAlso CInt(Now.ToString("mm")) <= 14 Then
            Return My.Settings.IdocPackageCount * 5
        End If

        Return My.Settings.IdocPackageCount
    End Function

    Private Sub OnStatusChanged(ByVal NewStatus As Boolean)
        RaiseEvent StatusChanged(NewStatus)
    End Sub

End Class
