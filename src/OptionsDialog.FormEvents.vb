' Sets up the options dialog when it loads. In view-only mode the settings panels are disabled.
' The serial port list is filled in sorted order, all panels are hidden, and the first tree node's
' panel is shown before settings are loaded. Closing the form reapplies the stored serial port
' name to the printer control. The line number box turns pink whenever its trimmed text fails the
' 0 to 255 integer check.
Option Strict On
Option Explicit On

Imports System.IO.Ports

Partial Public Class OptionsDialog
    Inherits System.Windows.Forms.Form


    Private Sub InitializeOptions(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Disabling a panel also disables the controls inside it, so one flag per panel covers its
        ' fields.
        GeneralPanel.Enabled = Not _viewOnly
        SapBelmedexPanel.Enabled = Not _viewOnly
        DatabasePanel.Enabled = Not _viewOnly
        ApplicatorPanel.Enabled = Not _viewOnly
        EmailNotificationPanel.Enabled = Not _viewOnly
        DbNoteLabel.Text = My.Settings.CertOfCompDBConnectionString
        DbNoteTextLabel.Text = DbNoteLabel.Text

        Dim portNames As String() = SerialPort.GetPortNames()
        ' Ports are sorted before the loop because items are appended in array order.
        Array.Sort(portNames, New NaturalOrderComparer())
        Dim portName As String
        Dim o As System.Windows.Forms.Control
        For Each portName In portNames
            AppSerialPortsComboBox.Items.Add(portName)
        Next
        ' Drops the tree node whose key matches EmailNotificationPanel's name; RemoveByKey does
        ' nothing if no such node exists.
        OptionsTreeView.Nodes.RemoveByKey(EmailNotificationPanel.Name)

        ' Clears all visible panels and _currentPanel so that only the panel chosen for the first
        ' node is shown.
        For Each o In OptionsPanel.Controls
            o.Hide()
        Next
        _currentPanel = Nothing

        ' Nodes(0) throws if the tree has no nodes left after the removal above.
        OptionsTreeView.SelectedNode = OptionsTreeView.Nodes(0)
        ShowPanelForNode(OptionsTreeView.Nodes(0))
        OptionsTreeView.ExpandAll()
        LoadSettings()
    End Sub

    ''' <summary>
    ''' Reopens the printer port under the stored port name every time the dialog closes.
    ''' </summary>
    Private Sub ReopenPrinterPort(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        _printerControl.SetCommPort(My.Settings.AppSerialPortName)
    End Sub

    Private Sub ShowSelectedCategory(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles OptionsTreeView.AfterSelect
        ShowPanelForNode(e.Node)
    End Sub

    Private Sub ValidateLineNum(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineNumTextBox.TextChanged
        ' Whitespace is trimmed first, so " 12 " is checked as "12". Pink only marks the value and
        ' does not block input.
        If Not IsIntegerInRange(LineNumTextBox.Text.Trim(), 0, 255) Then
            LineNumTextBox.BackColor = Color.Pink
        Else
            LineNumTextBox.BackColor = SystemColors.Window
        End If
    End Sub

End Class
