Namespace BELMEDEX_Ping

    ''' <summary>
    ''' Handlers receive the finished ping's outcome through StatusPingInCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub StatusPingInCompletedEventHandler(ByVal sender As Object, ByVal e As StatusPingInCompletedEventArgs)

End Namespace
