''' <summary>
''' The splash shown while the main window loads: the application's title and version.
''' </summary>
Public NotInheritable Class SplashScreen1
    Inherits System.Windows.Forms.Form

    Private ApplicationTitle As New Label()
    Private Version As New Label()

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(400, 160)
        Me.BackColor = Color.SteelBlue
        ApplicationTitle.SetBounds(12, 30, 376, 50)
        ApplicationTitle.Font = New Font(Me.Font.FontFamily, 18, FontStyle.Bold)
        Version.SetBounds(12, 100, 376, 24)
        For Each TextLabel As Label In New Label() {ApplicationTitle, Version}
            TextLabel.ForeColor = Color.White
            TextLabel.TextAlign = ContentAlignment.MiddleCenter
            Me.Controls.Add(TextLabel)
        Next
    End Sub

    Private Sub SplashScreen1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Version.Text = String.Format("Version {0}", My.Application.Info.Version.ToString())
    End Sub
End Class
