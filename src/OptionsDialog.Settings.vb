Imports RFID_Label_Generator.FormatChecker

Partial Public Class OptionsDialog
    Inherits System.Windows.Forms.Form

#Region "Attributes"

#End Region

#Region "Events"

    Private Sub FormatLineNum(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineNumTextBox.Leave

        With Me
            If (.IsIntegerInRange(Trim(LineNumTextBox.Text), C_LINE_NUM_MIN, C_LINE_NUM_MAX)) Then
                ' Rewrites a valid entry in plain form, e.g. " 007" becomes "7".
                LineNumTextBox.Text = CInt(Trim(LineNumTextBox.Text)).ToString("")
            End If
        End With

    End Sub

    Private Sub ResetSapBelmedexPort(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SapBelmedexPortTextBox.DoubleClick

        With Me
            ' Text outside the single allowed port gets the default port, valid text gets the saved
            ' one.
            If Not (.IsIntegerInRange(Trim(SapBelmedexPortTextBox.Text), C_SAP_PORT, C_SAP_PORT)) Then
                SapBelmedexPortTextBox.Text = DefaultSapPortText()
            Else
                SapBelmedexPortTextBox.Text = SavedSapPortText()
            End If
        End With

    End Sub

    Private Sub FormatSapBelmedexPort(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SapBelmedexPortTextBox.Leave

        With Me
            If (.IsIntegerInRange(Trim(SapBelmedexPortTextBox.Text), C_SAP_PORT, C_SAP_PORT)) Then
                SapBelmedexPortTextBox.Text = CStr(CInt(Trim(SapBelmedexPortTextBox.Text)))
            End If
        End With

    End Sub

    Private Sub HandleTestConnectionString(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestConnectionStringButton.Click

        TestConnectionStringButton.Enabled = False
        TestConnection()
        TestConnectionStringButton.Enabled = True

    End Sub

    Private Sub HandleTestSerialPort(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppTestSerialPortButton.Click

        AppTestSerialPortButton.Enabled = False
        TestSerialPort()
        AppTestSerialPortButton.Enabled = True

    End Sub

    Private Sub ConfirmOptions(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click

        ' Settings are written only after every check passes; a failed check leaves the dialog
        ' open.
        If (ValidateInputs()) Then
            SaveSettings()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub CancelOptions(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

#End Region

#Region "Methods"

    Private Sub LoadSettings()
        'init values on load event
        LineNumTextBox.Text = CStr(My.Settings.LineNum)
        InvertLabelPrintCheckBox.Checked = My.Settings.InvertLabel
        SapBelmedexServerTextBox.Text = Trim(My.Settings.SAPAIIServer)
        SapBelmedexPortTextBox.Text = CStr(My.Settings.SAPAIIPort)

        ConnectionStringTextBox.Text = Trim(My.Settings.DBConnectionString)
        ' Trimmed value from load time; a changed connection string is detected against this, and
        ' surrounding spaces alone don't count as a change.
        _connectionString = Trim(ConnectionStringTextBox.Text)

        ' Non-string items are skipped; the first matching port is selected, and with no match
        ' the selection is left unchanged.
        For Each item As Object In AppSerialPortsComboBox.Items
            Dim portName As String = TryCast(item, String)
            If (portName IsNot Nothing) Then
                If (portName = My.Settings.AppSerialPortName) Then
                    AppSerialPortsComboBox.SelectedItem = item
                    Exit Sub
                End If
            End If
        Next

    End Sub

    Private Function ValidateInputs() As Boolean
        ' verify input
        With Me
            If Not (.IsIntegerInRange(Trim(LineNumTextBox.Text), C_LINE_NUM_MIN, C_LINE_NUM_MAX)) Then
                MsgBox(My.Resources.Options_ErrPar_MsgBox_Length, MsgBoxStyle.Exclamation)
                OptionsTreeView.SelectedNode = OptionsTreeView.Nodes("TreeView_Options_Tab_General")
                LineNumTextBox.Select()
                Return (False)
            End If
        End With
        With Me
            If Not (.IsIntegerInRange(Trim(SapBelmedexPortTextBox.Text), C_SAP_PORT, C_SAP_PORT)) Then
                MsgBox(My.Resources.Options_ErrPar_MsgBox_StartID, MsgBoxStyle.Exclamation)
                OptionsTreeView.SelectedNode = OptionsTreeView.Nodes("TreeView_Options_Tab_General")
                SapBelmedexPortTextBox.Select()
                Return (False)
            End If
        End With

        ' ask for confirmation when the value was changed
        If (Trim(ConnectionStringTextBox.Text) <> _connectionString) Then
            ' Any answer other than No keeps the dialog open on the connection string field, so
            ' only No lets the changed connection string be saved.
            If (CInt(MsgBox(My.Resources.Options_ErrPar_MsgBox_PrefixCount, MsgBoxStyle.YesNo, My.Resources.Options_ErrPar_MsgBox_PrefixCount_Title)) <> MsgBoxResult.No) Then
                OptionsTreeView.SelectedNode = OptionsTreeView.Nodes("TreeView_Options_Tab_General")
                ConnectionStringTextBox.Select()
                Return (False)
            End If
        End If

        Return (True)

    End Function

    Private Sub SaveSettings()

        My.Settings.LineNum = CInt(Trim(LineNumTextBox.Text))
        My.Settings.InvertLabel = InvertLabelPrintCheckBox.Checked

        My.Settings.SAPAIIServer = SapBelmedexServerTextBox.Text
        My.Settings.SAPAIIPort = CInt(SapBelmedexPortTextBox.Text)

        My.Settings.DBConnectionString = Trim(ConnectionStringTextBox.Text)
        ' With no port selected the stored port name is cleared.
        If (AppSerialPortsComboBox.SelectedItem IsNot Nothing) Then
            My.Settings.AppSerialPortName = CStr(AppSerialPortsComboBox.SelectedItem)
        Else
            My.Settings.AppSerialPortName = Nothing
        End If

        My.Settings.Save()

    End Sub

    Private Sub ShowPanelForNode(ByVal node As System.Windows.Forms.TreeNode)

        ' Mid is 1-based, so the first 8 characters are dropped: "TreeView_Options_Tab_General"
        ' becomes "_Options_Tab_General", which is appended to the category prefix to form the
        ' panel name.
        Dim panelName As String = My.Resources.Options_Category & Mid(node.Name, 9)

        Dim panel As Panel = TryCast(Me.FindControlByName(OptionsPanel, panelName), Panel)
        If (panel IsNot Nothing) Then
            ' Re-selecting the node of the visible panel changes nothing; otherwise the old panel
            ' is hidden before the new one is shown, so only one panel is visible.
            If Not (panel.Equals(_currentPanel)) Then
                If (_currentPanel IsNot Nothing) Then
                    _currentPanel.Hide()
                End If
                panel.Show()
                _currentPanel = panel

                OptionNameLabel.Text = node.Text
            End If
        End If

    End Sub

    ''' <summary>
    ''' Direct children are checked before any nested level, so a shallow match wins; returns
    ''' Nothing when no control has that name.
    ''' </summary>
    Private Function FindControlByName(ByVal parent As Control, ByVal name As String) As Control
        ' Recursive search by name
        For Each child As Control In parent.Controls
            If (child.Name = name) Then
                Return child
            End If
        Next

        For Each child As Control In parent.Controls
            Dim found As Control = FindControlByName(child, name)
            If (found IsNot Nothing) Then
                Return found
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Empty or null text is out of range, as a blank field has no number to save; non-numeric
    ''' text and values beyond Integer are rejected too.
    ''' </summary>
    Private Function IsIntegerInRange(ByVal value As String, ByVal minValue As Integer, ByVal maxValue As Integer) As Boolean
        ' check for empty string
        If (String.IsNullOrEmpty(value)) Then
            Return (C_DISABLED)
        End If
        ' check for actual string
        If Not (IsNumericText(value, My.Resources.Verify_MsgBox)) Then
            Return (C_DISABLED)
        End If

        ' try/catch overflow situations
        Dim number As Integer
        Try
            number = CInt(value)
        Catch ex As Exception
            Return (C_DISABLED)
        End Try
        ' check if its between boundaries
        If (number < minValue Or maxValue < number) Then
            Return (C_DISABLED)
        End If

        Return (C_ENABLED)

    End Function

#End Region


End Class
