' Hosts the Windows Forms application. Main builds the host and calls Run, and the base framework
' then drives initialization, startup, the splash and main form, and shutdown. Each override
' writes a log line, delegates to the base and logs again. OnInitialize makes the install folder
' the working directory and pins the process to one processor, and OnStartup makes sure the log
' folder exists. Log lines pass through WriteLog, which keeps an indent across calls, to
' WriteLogFile, which appends them to a daily file under a lock and drops any failure.
Imports RFID_Label_Generator
Imports System.IO

Namespace Global.App.Holders
Friend NotInheritable Class DesktopApplication
    Inherits Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

    ''' <summary>
    ''' OnInitialize makes this the current directory, and the log folder sits under it.
    ''' </summary>
    Public Const InstallDirectory As String = "C:\!RenleTro\R1179\RFID Label Generator\"
    ''' <summary>
    ''' Has no trailing backslash; WriteLogFile adds one before joining the file name.
    ''' </summary>
    Private Const csAppLogFolder As String = InstallDirectory & "App Log"

    Public Sub New()
        MyBase.New(Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        WriteLog("DoCmd: New")
        ' More than one copy may run, so a second launch starts its own process instead of raising
        ' StartupNextInstance here.
        Me.IsSingleInstance = False
        Me.EnableVisualStyles = True
        Me.SaveMySettingsOnExit = True
        ' The app ends once the main form closes, even if other forms are still open.
        Me.ShutdownStyle = Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        WriteLog("DoCmd: New")
    End Sub

    <STAThread()>
    Public Shared Sub Main(ByVal CmdArgs() As String)
        WriteLog("DoCmd: Main")
        Dim application As New DesktopApplication
        ' Run returns only after shutdown, so the next log line is the last one Main writes.
        application.Run(CmdArgs)
        WriteLog("DoCmd: Main")
    End Sub

    Protected Overrides Sub OnCreateMainForm()
        WriteLog("DoCmd: OnCreateMainForm")

        Me.MainForm = My.Forms.MainForm

        WriteLog("DoCmd: OnCreateMainForm")
    End Sub


    Protected Overrides Sub OnCreateSplashScreen()
        WriteLog("DoCmd: OnCreateSplashScreen")

        ' The splash stays up for at least 2000 ms even if the main form is ready sooner.
        Me.MinimumSplashScreenDisplayTime = 2000
        Me.SplashScreen = My.Forms.SplashScreen1

        WriteLog("DoCmd: OnCreateSplashScreen")
    End Sub

    Protected Overrides Function OnInitialize(ByVal commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
        WriteLog("DoCmd: OnInitialize")
        ' Relative paths used later resolve against the install folder.
        My.Computer.FileSystem.CurrentDirectory = InstallDirectory

        ' Mask 1 sets only bit 0, so the process runs only on the first logical processor.
        Process.GetCurrentProcess.ProcessorAffinity = New IntPtr(1)


        OnInitialize = MyBase.OnInitialize(commandLineArgs)
        WriteLog("DoCmd: OnInitialize")
    End Function

    Protected Overrides Sub OnRun()
        WriteLog("DoCmd: OnRun")
        MyBase.OnRun()
        WriteLog("DoCmd: OnRun")
    End Sub

    Protected Overrides Sub OnShutdown()
        WriteLog("DoCmd: OnShutdown")
        MyBase.OnShutdown()
        WriteLog("DoCmd: OnShutdown")
    End Sub

    Protected Overrides Function OnStartup(ByVal eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) As Boolean
        WriteLog("DoCmd: OnStartup")

        ' WriteLogFile creates the folder too when it is missing.
        If Not My.Computer.FileSystem.DirectoryExists(csAppLogFolder) Then
            My.Computer.FileSystem.CreateDirectory(csAppLogFolder)
        End If

        OnStartup = MyBase.OnStartup(eventArgs)

        WriteLog("DoCmd: OnStartup")
    End Function

    Protected Overrides Sub OnStartupNextInstance(ByVal eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs)
        WriteLog("DoCmd: OnStartupNextInstance")
        MyBase.OnStartupNextInstance(eventArgs)
        WriteLog("DoCmd: OnStartupNextInstance")
    End Sub


    Protected Overrides Function OnUnhandledException(ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) As Boolean
        WriteLog("DoCmd: OnUnhandledException")
        MessageBox.Show("DoCmd: OnUnhandledException" & vbCrLf & e.Exception.Message, "Unhandled Exception", MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
        ' The base call raises the UnhandledException event below and returns whether the error
        ' counts as handled.
        OnUnhandledException = MyBase.OnUnhandledException(e)
        WriteLog("DoCmd: OnUnhandledException")
    End Function


    Private Sub StartupHandler(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles MyBase.Startup
        WriteLog("DoCmd: StartupHandler")
    End Sub

    Private Sub StartupNextInstanceHandler(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles MyBase.StartupNextInstance
        WriteLog("DoCmd: StartupNextInstanceHandler")
    End Sub


    Private Sub UnhandledExceptionHandler(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles MyBase.UnhandledException
        WriteLog("DoCmd: StartupNextInstanceHandler" & vbCrLf & e.Exception.Message)

    End Sub

    Private Sub NetworkAvailabilityChangedHandler(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs) Handles MyBase.NetworkAvailabilityChanged
        ' Puts "Network" or "No Network" on the line after the label.
        WriteLog("DoCmd: NetworkAvailabilityChangedHandler" & vbCrLf & CStr(IIf(e.IsNetworkAvailable = True, "Network", "No Network")))

    End Sub


    Private Sub ShutdownHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shutdown
        WriteLog("DoCmd: ShutdownHandler")
    End Sub

    'Watch Out this routine uses local Persistant variables.
    '''Requires Imports IO
    Public Shared Sub WriteLog(ByVal LogEntryNote As String, ByVal ParamArray ProcArgs() As Object)
        ' Indent prefix kept across all calls and callers. For example, "Save Enter" is written
        ' with no indent and then Last becomes one space. "Load" is written with that space, and
        ' "Save Exit" drops it first so it lines up with its Enter.
        Static Last As String = ""

        Dim Notes As String

        ' The note is a format string only when values are given for it, so a note without them,
        ' such as an exception message, is written as it is, braces included.
        Notes = If(ProcArgs.Length = 0, LogEntryNote, String.Format(LogEntryNote, ProcArgs))

        If Notes.EndsWith("Exit") Then
            Last = Mid(Last, 1, Len(Last) - 1)
        End If

        WriteLogFile(csAppLogFolder, "AppLog", Now, Last & Notes)

        If Notes.EndsWith("Enter") Then
            Last = Last & " "
        End If
    End Sub

    Private Shared Sub WriteLogFile(ByVal LogFolder As String, ByVal FilePrefix As String, ByVal LogTime As Date, ByVal LogText As String)
        Dim FileName As String
        Dim LogLine As String

        Try
            ' Gives one file per calendar day of LogTime, named "AppLog yyyy-MM-dd.log" with the
            ' date filled in.
            FileName = FilePrefix & " " & LogTime.ToString("yyyy-MM-dd") & ".log"
            LogLine = LogTime.ToString("yyyy-MM-dd HH:mm:ss.fff") & " : " & LogText

            If Not LogFolder.EndsWith("\") Then
                LogFolder = LogFolder & "\"
            End If

            If Not Directory.Exists(LogFolder) Then
                Directory.CreateDirectory(LogFolder)
            End If

            ' A single lock object for all calls keeps appends from different threads from
            ' interleaving.
            Static Sentinel As Object = New Object

            SyncLock Sentinel
                File.AppendAllText(LogFolder & FileName, LogLine & vbCrLf)
                ' Leaving through Return still releases the lock.
                Return
            End SyncLock
        Catch LogEx As Exception
        End Try
    End Sub


End Class
End Namespace
