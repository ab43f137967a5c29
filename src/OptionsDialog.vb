' A Windows Forms options dialog whose tree view sits beside a set of panels for general,
' database, applicator serial port, email notification and server and port settings. The
' constructor builds the designer controls first, then stores the printer control and the
' view-only flag it is given. The view-only field also has a registry initializer, and the
' constructor's argument replaces that value.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class OptionsDialog
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents OptionsTreeView As System.Windows.Forms.TreeView
    Friend WithEvents OptionNameLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents GeneralPanel As System.Windows.Forms.Panel
    Friend WithEvents LineNumLabel As System.Windows.Forms.Label
    Friend WithEvents LineNumTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InvertLabelPrintCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DatabasePanel As System.Windows.Forms.Panel
    Friend WithEvents ConnectionStringLabel As System.Windows.Forms.Label
    Friend WithEvents ConnectionStringTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TestConnectionStringButton As System.Windows.Forms.Button
    Friend WithEvents DbNoteLabel As System.Windows.Forms.Label
    Friend WithEvents DbNoteTextLabel As System.Windows.Forms.Label
    Friend WithEvents ApplicatorPanel As System.Windows.Forms.Panel
    Friend WithEvents AppSerialPortLabel As System.Windows.Forms.Label
    Friend WithEvents AppSerialPortsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AppTestSerialPortButton As System.Windows.Forms.Button
    Friend WithEvents AppSerialTestResultLabel As System.Windows.Forms.Label
    Friend WithEvents AppSerialTestResultDataLabel As System.Windows.Forms.Label
    Friend WithEvents EmailNotificationPanel As System.Windows.Forms.Panel
    Friend WithEvents EnableEmailNotificationsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SmtpServerNameLabel As System.Windows.Forms.Label
    Friend WithEvents SmtpServerNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FromAddressLabel As System.Windows.Forms.Label
    Friend WithEvents FromAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToAddressLabel As System.Windows.Forms.Label
    Friend WithEvents ToAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SubjectLabel As System.Windows.Forms.Label
    Friend WithEvents SubjectTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SendTestEmailButton As System.Windows.Forms.Button
    Friend WithEvents SeparatorLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Shadows hides the form's own CancelButton property, so inside this class the name
    ''' CancelButton means this field, not the form's cancel-button setting.
    ''' </summary>
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents SapBelmedexPanel As System.Windows.Forms.Panel
    Friend WithEvents SapBelmedexServerLabel As System.Windows.Forms.Label
    Friend WithEvents SapBelmedexServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SapBelmedexPortLabel As System.Windows.Forms.Label
    Friend WithEvents SapBelmedexPortTextBox As System.Windows.Forms.TextBox
#End Region

    ''' <summary>
    ''' Starts as Nothing, so code that reads it must handle the case where no panel has been stored
    ''' yet.
    ''' </summary>
    Private _currentPanel As System.Windows.Forms.Panel = Nothing
    Private _printerControl As RFID_Label_Generator.PrinterControl

    ''' <summary>
    ''' InitializeComponent must run before anything touches the designer controls, because until
    ''' then every WithEvents field is Nothing.
    ''' </summary>
    Public Sub New(ByVal PrinterCtrl As PrinterControl, ByVal ViewOnly As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        _printerControl = PrinterCtrl
        ' In VB, field initializers run right after MyBase.New, so this assignment replaces the
        ' value that GetSetting already read from the registry.
        _viewOnly = ViewOnly

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call (disposing True);
        ' MyBase.Dispose runs in both cases.
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Used as the application name for registry reads through GetSetting.
    ''' </summary>
    Private Const PRODUCT_NAME As String = "RFID Label Generator"

    ''' <summary>
    ''' GetSetting reads from the "General" section and returns "0" when the key is missing;
    ''' implicit conversion turns "0" into False.
    ''' </summary>
    Private _viewOnly As Boolean = GetSetting(PRODUCT_NAME, "General", "View Only", 0)

    ''' <summary>
    ''' Starts empty rather than Nothing, so it can be used as a string before any connection string
    ''' is stored.
    ''' </summary>
    Private _connectionString As String = ""

End Class
