Option Strict On
Option Explicit On


Imports RFID_Label_Generator
Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=SQLSERVER;Initial Catalog=RFIDLive;Integrated Security=True")>  _
        Public Property DBConnectionString() As String
            Get
                Return CType(Me("DBConnectionString"),String)
            End Get
            Set
                Me("DBConnectionString") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://company.example")>  _
        Public Property CompanyLink() As String
            Get
                Return CType(Me("CompanyLink"),String)
            End Get
            Set
                Me("CompanyLink") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property LineNum() As Integer
            Get
                Return CType(Me("LineNum"),Integer)
            End Get
            Set
                Me("LineNum") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SettingsUpgraded() As Boolean
            Get
                Return CType(Me("SettingsUpgraded"),Boolean)
            End Get
            Set
                Me("SettingsUpgraded") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("COM7")>  _
        Public Property AppSerialPortName() As String
            Get
                Return CType(Me("AppSerialPortName"),String)
            End Get
            Set
                Me("AppSerialPortName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property InvertLabel() As Boolean
            Get
                Return CType(Me("InvertLabel"),Boolean)
            End Get
            Set
                Me("InvertLabel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property PrintBufferMax() As Integer
            Get
                Return CType(Me("PrintBufferMax"),Integer)
            End Get
            Set
                Me("PrintBufferMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("rfidserver2.plant.example")>  _
        Public Property SAPAIIServer() As String
            Get
                Return CType(Me("SAPAIIServer"),String)
            End Get
            Set
                Me("SAPAIIServer") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://rfidserver1.plant.example:8001/sap/bc/srt/xip/sap/Z_BELMEDEX_STATUS_PING_IN/versio"& _ 
            "n2?sap-client=100")>  _
        Public ReadOnly Property RFID_Label_Generator_BELMEDEX_Ping_Z_BELMEDEX_STATUS_PING_INService() As String
            Get
                Return CType(Me("RFID_Label_Generator_BELMEDEX_Ping_Z_BELMEDEX_STATUS_PING_INService"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8001")>  _
        Public Property SAPAIIPort() As Integer
            Get
                Return CType(Me("SAPAIIPort"),Integer)
            End Get
            Set
                Me("SAPAIIPort") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=SQLSERVER;Initial Catalog=ComplianceCertificates;Integrated Security=T"& _ 
            "rue")>  _
        Public Property CertOfCompDBConnectionString() As String
            Get
                Return CType(Me("CertOfCompDBConnectionString"),String)
            End Get
            Set
                Me("CertOfCompDBConnectionString") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("60000")>  _
        Public Property SAPPingThread_PollInterval() As Integer
            Get
                Return CType(Me("SAPPingThread_PollInterval"),Integer)
            End Get
            Set
                Me("SAPPingThread_PollInterval") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property IdocPackageCount() As Integer
            Get
                Return CType(Me("IdocPackageCount"),Integer)
            End Get
            Set
                Me("IdocPackageCount") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("200")>  _
        Public Property BELMEDEXPostResultOK() As Integer
            Get
                Return CType(Me("BELMEDEXPostResultOK"),Integer)
            End Get
            Set
                Me("BELMEDEXPostResultOK") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1")>  _
        Public Property InvalidPostStatusCode() As Integer
            Get
                Return CType(Me("InvalidPostStatusCode"),Integer)
            End Get
            Set
                Me("InvalidPostStatusCode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BelmedexListenerKeepAlive() As Boolean
            Get
                Return CType(Me("BelmedexListenerKeepAlive"),Boolean)
            End Get
            Set
                Me("BelmedexListenerKeepAlive") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("POST")>  _
        Public Property BelmedexListenerPostMethod() As String
            Get
                Return CType(Me("BelmedexListenerPostMethod"),String)
            End Get
            Set
                Me("BelmedexListenerPostMethod") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("text/xml")>  _
        Public Property BelmedexListenerAccept() As String
            Get
                Return CType(Me("BelmedexListenerAccept"),String)
            End Get
            Set
                Me("BelmedexListenerAccept") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("text/xml")>  _
        Public Property BelmedexListenerContentType() As String
            Get
                Return CType(Me("BelmedexListenerContentType"),String)
            End Get
            Set
                Me("BelmedexListenerContentType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30000")>  _
        Public Property BelmedexListenerTimeout() As Integer
            Get
                Return CType(Me("BelmedexListenerTimeout"),Integer)
            End Get
            Set
                Me("BelmedexListenerTimeout") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SAPBelmedexListenerCreateParam() As Boolean
            Get
                Return CType(Me("SAPBelmedexListenerCreateParam"),Boolean)
            End Get
            Set
                Me("SAPBelmedexListenerCreateParam") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module SettingsModule
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.RFID_Label_Generator.My.MySettings
            Get
                Return Global.RFID_Label_Generator.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
