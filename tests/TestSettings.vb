Imports System.Configuration
Imports RFID_Label_Generator.My

' Mono's settings provider reads the entry assembly's config, and a test run has none, so the
' values of this test assembly's config are applied to the program's settings here.
Friend Module TestSettings
    Private Loaded As Boolean = False

    Public Sub Load()
        If Loaded Then Return
        For Each group As String In {"userSettings", "applicationSettings"}
            Dim section = CType(ConfigurationManager.GetSection(group & "/RFID_Label_Generator.My.MySettings"), ClientSettingsSection)
            For Each el As SettingElement In section.Settings
                MySettings.Default.Item(el.Name) = Convert.ChangeType(el.Value.ValueXml.InnerText, MySettings.Default.Properties(el.Name).PropertyType)
            Next
        Next
        Loaded = True
    End Sub
End Module
