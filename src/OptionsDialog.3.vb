Option Strict On
Option Explicit On

Imports System.IO.Ports

Partial Public Class OptionsDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents CategoryTree As System.Windows.Forms.TreeView
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsPanel2 As System.Windows.Forms.Panel
    Friend WithEvents FormatPanel As System.Windows.Forms.Panel
    Friend WithEvents PrefixLabel As System.Windows.Forms.Label
    Friend WithEvents PrefixTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EnableCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LabelPanel As System.Windows.Forms.Panel
    Friend WithEvents WidthLabel As System.Windows.Forms.Label
    Friend WithEvents ConnectionStringTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents PreviewLabel As System.Windows.Forms.Label
    Friend WithEvents PreviewValueLabel As System.Windows.Forms.Label
    Friend WithEvents ImagePanel As System.Windows.Forms.Panel
    Friend WithEvents ImageLabel As System.Windows.Forms.Label
    Friend WithEvents ChoiceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents ShowGridCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents NoteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FontLabel As System.Windows.Forms.Label
    Friend WithEvents FontTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OffsetLabel As System.Windows.Forms.Label
    Friend WithEvents OffsetTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SpacingLabel As System.Windows.Forms.Label
    Friend WithEvents SpacingTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents DefaultsButton As System.Windows.Forms.Button
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents TagPanel As System.Windows.Forms.Panel
    Friend WithEvents TagLabel As System.Windows.Forms.Label
    Friend WithEvents TagTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ColorLabel As System.Windows.Forms.Label
    Friend WithEvents ColorTextBox As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Sets up the dialog: locks panels in view-only mode, lists serial ports, shows the first
    ''' category's panel, then loads settings.
    ''' </summary>
    Private Sub InitializeOptions(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A disabled panel also disables its child controls, so view-only mode blocks editing
        ' without touching each field.
        FormatPanel.Enabled = Not _viewOnly
        TagPanel.Enabled = Not _viewOnly
        LabelPanel.Enabled = Not _viewOnly
        ImagePanel.Enabled = Not _viewOnly
        ButtonPanel.Enabled = Not _viewOnly
        PreviewLabel.Text = My.Settings.CertOfCompDBConnectionString
        PreviewValueLabel.Text = PreviewLabel.Text

        ' GetPortNames returns ports in no set order, so they are sorted before being listed for
        ' the applicator.
        Dim portNames As String() = SerialPort.GetPortNames()
        Array.Sort(portNames, New NaturalOrderComparer())
        Dim portName As String
        Dim o As System.Windows.Forms.Control
        For Each portName In portNames
            ChoiceComboBox.Items.Add(portName)
        Next
        ' Drops the tree node whose key matches ButtonPanel's name; RemoveByKey does nothing if no
        ' such node exists.
        CategoryTree.Nodes.RemoveByKey("" & ButtonPanel.Name.Substring(0))

        ' Hides every panel so only the one for the selected node becomes visible.
        For Each o In OptionsPanel2.Controls
            o.Hide()
        Next
        _currentPanel = Nothing

        ' Nodes(0) needs at least one category left in the tree after the removal above.
        CategoryTree.SelectedNode = CategoryTree.Nodes(0)
        ShowPanelForNode(CategoryTree.Nodes(0))
        CategoryTree.ExpandAll()
        LoadSettings()
    End Sub

    ''' <summary>
    ''' Saves printer settings under the stored printer name every time the dialog closes.
    ''' </summary>
    Private Sub ValidateOnClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim saved As Boolean = _printerControl.SetCommPort(My.Settings.AppSerialPortName)
    End Sub

    Private Sub ShowSelectedCategory(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles CategoryTree.AfterSelect
        ShowPanelForNode(e.Node)
    End Sub

    Private Sub ValidatePrefixInput(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrefixTextBox.TextChanged
        ' The text is trimmed and checked against 0 and 255; bad input is only tinted pink, never
        ' blocked.
        If Not IsIntegerInRange(PrefixTextBox.Text.Trim(), 0, 255) Then
            PrefixTextBox.BackColor = Color.Pink
        Else
            PrefixTextBox.BackColor = SystemColors.Window
        End If
    End Sub

End Class
