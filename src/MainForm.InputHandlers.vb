Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports App.Holders

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    Private Sub SetPrintModeOne(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Both branches assign the template, so the last state of the radio button decides it
        ' whether the event came from checking or unchecking.
        If radPrintLabelOnly.Checked Then
            _activeTemplate = CType(ResourceReader.ReadInt32(4808), DisplayMode)
        Else
            _activeTemplate = CType(ResourceReader.ReadInt32(4812), DisplayMode)
        End If

        SetControlStates()

    End Sub

    Private Sub SetPrintModeTwo(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If radPrintLabelAndUpdateSAP.Checked Then
            _activeTemplate = CType(ResourceReader.ReadInt32(4816), DisplayMode)
        Else
            _activeTemplate = CType(ResourceReader.ReadInt32(4820), DisplayMode)
        End If

        SetControlStates()

    End Sub

    Private Sub HandlePalletSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)

        ' Only indexes below the stored bound are ignored. Any index at or above it is used
        ' directly in _products.
        If e.ItemIndex >= ResourceReader.ReadInt32(4824) Then
            _selectedProduct = _products(e.ItemIndex)
            SetControlStates()
        End If
    End Sub

    Private Sub UpdateLabelPreview(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not IsValidNumericInput(Trim(txtProductionLineNum.Text), ResourceReader.ReadInt32(4828), ResourceReader.ReadInt32(4832), ResourceReader.ReadInt32(4836) <> 0) Then
            txtProductionLineNum.BackColor = Color.Pink
        Else
            txtProductionLineNum.BackColor = Color.White
            ' Only a valid entry is converted; an invalid one leaves the label as it was.
            Dim isDefaultCount As Boolean = (If(CInt(CLng(txtProductionLineNum.Text)) = My.Settings.LineNum, 1, 0) = ResourceReader.ReadInt32(4840))
            lblProductionLineNumChanged.Text = StringResourceReader.ReadString(27510) & My.Settings.LineNum.ToString(StringResourceReader.ReadString(1755)) & StringResourceReader.ReadString(27551)
            lblProductionLineNumChanged.Visible = isDefaultCount
        End If

        ' Counts are refreshed even when the entry is invalid, so they always follow the latest
        ' edit.
        UpdateLabelCounts()

    End Sub

    Private Sub IncrementSerialValue(ByVal sender As Object, ByVal e As System.EventArgs)

        If IsValidNumericInput(Trim(txtProductionLineNum.Text), ResourceReader.ReadInt32(4844), ResourceReader.ReadInt32(4848), ResourceReader.ReadInt32(4852) <> 0) Then
            ' Reformatting runs only for valid input, so CInt here sees text that has already
            ' passed the check.
            txtProductionLineNum.Text = CInt(Trim(txtProductionLineNum.Text)).ToString(StringResourceReader.ReadString(1755))
        End If

        UpdateLabelCounts()

    End Sub

    Private Sub RefreshPalletQuantityFields(ByVal sender As Object, ByVal e As EventArgs)

        If Not IsValidNumericInput(Trim(txtPrintedPalletQty.Text), ResourceReader.ReadInt32(4856), ResourceReader.ReadInt32(4860), ResourceReader.ReadInt32(4864) <> 0) Then
            txtPrintedPalletQty.BackColor = Color.Pink
            ' Invalid input sets a fallback count instead of keeping the last good one, so the
            ' full-pallet check never uses a stale number.
            _copyCount = ResourceReader.ReadInt32(4868)
        Else
            txtPrintedPalletQty.BackColor = Color.White
            _copyCount = CInt(CLng(txtPrintedPalletQty.Text))
        End If

        ' The match is turned into 1 or 0 and compared with a stored value, so whether a match
        ' counts as a full pallet depends on that value.
        Dim isFullPallet As Boolean = (If(_copyCount = _selectedProduct.MaxPerPallet, 1, 0) = ResourceReader.ReadInt32(4872))
        lblPrintedPalletQtyChanged.Text = StringResourceReader.ReadString(27510) & _selectedProduct.MaxPerPallet.ToString() & StringResourceReader.ReadString(27551)
        lblPrintedPalletQtyChanged.Visible = isFullPallet

        ' Save the current range text before it is overwritten, so the branch below can put it
        ' back. Swapping these steps would save the replacement values instead.
        If isFullPallet And txtProductLabelQty.Enabled Then
            _defaultPrinterName = txtProductLabelQty.Text
            _statusMessage = txtPalletLabelQty.Text
            txtProductLabelQty.Text = ResourceReader.ReadInt32(4876).ToString()
            txtProductLabelQty.Enabled = ResourceReader.ReadInt32(4880) <> 0
            txtPalletLabelQty.Text = ResourceReader.ReadInt32(4884).ToString()
            txtPalletLabelQty.Enabled = ResourceReader.ReadInt32(4888) <> 0
        ElseIf If(isFullPallet, 1, 0) = ResourceReader.ReadInt32(4892) And If(txtProductLabelQty.Enabled, 1, 0) = ResourceReader.ReadInt32(4896) Then
            txtProductLabelQty.Text = _defaultPrinterName
            txtProductLabelQty.Enabled = ResourceReader.ReadInt32(4900) <> 0
            txtPalletLabelQty.Text = _statusMessage
            txtPalletLabelQty.Enabled = ResourceReader.ReadInt32(4904) <> 0
        End If

        UpdateLabelCounts()

    End Sub

    Private Sub FormatStartSerialBox(ByVal sender As Object, ByVal e As System.EventArgs)

        If IsValidNumericInput(Trim(txtPrintedPalletQty.Text), ResourceReader.ReadInt32(4908), ResourceReader.ReadInt32(4912), ResourceReader.ReadInt32(4916) <> 0) Then
            txtPrintedPalletQty.Text = CInt(Trim(txtPrintedPalletQty.Text)).ToString()
        End If

        UpdateLabelCounts()

    End Sub

    Private Sub ValidateQuantityEntry(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The upper bound here is _firstLabelCount, not a stored limit, so a change to that field
        ' changes what counts as valid.
        If Not IsValidNumericInput(Trim(txtProductLabelQty.Text), ResourceReader.ReadInt32(4920), _firstLabelCount, ResourceReader.ReadInt32(4924) <> 0) Then
            txtProductLabelQty.BackColor = Color.Pink
            _firstStart = ResourceReader.ReadInt32(4928)
        Else
            txtProductLabelQty.BackColor = Color.White
            _firstStart = CInt(CLng(txtProductLabelQty.Text))
        End If
        UpdateLabelCounts()

    End Sub

    Private Sub FormatQuantityBox(ByVal sender As Object, ByVal e As System.EventArgs)

        If IsValidNumericInput(Trim(txtProductLabelQty.Text), ResourceReader.ReadInt32(4932), _firstLabelCount, ResourceReader.ReadInt32(4936) <> 0) Then
            txtProductLabelQty.Text = CInt(CLng(Trim(txtProductLabelQty.Text))).ToString()
        End If
        UpdateLabelCounts()

    End Sub

    Private Sub ValidateEndSerialEntry(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The upper bound is _endSerial.
        If Not IsValidNumericInput(Trim(txtPalletLabelQty.Text), ResourceReader.ReadInt32(4940), _endSerial, ResourceReader.ReadInt32(4944) <> 0) Then
            txtPalletLabelQty.BackColor = Color.Pink
            _columnLimit = ResourceReader.ReadInt32(4948)
        Else
            txtPalletLabelQty.BackColor = Color.White
            _columnLimit = CInt(CLng(txtPalletLabelQty.Text))
        End If
        UpdateLabelCounts()

    End Sub

    Private Sub FormatEndSerialBox(ByVal sender As Object, ByVal e As System.EventArgs)

        If IsValidNumericInput(Trim(txtPalletLabelQty.Text), ResourceReader.ReadInt32(4952), _endSerial, ResourceReader.ReadInt32(4956) <> 0) Then
            txtPalletLabelQty.Text = CInt(CLng(Trim(txtPalletLabelQty.Text))).ToString()
        End If
        UpdateLabelCounts()

    End Sub

    Private Sub ToggleOptionGroupVisibility(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The new state comes from the current state and a stored value, so each click's result
        ' depends on what was set before.
        _isSapEnabled = (If(_isSapEnabled, 1, 0) = ResourceReader.ReadInt32(4960))
        ' The label text is refreshed only when the labels become visible. Hidden labels keep
        ' their last text.
        If _isSapEnabled Then
            lblPrinterQueueCount.Text = StringResourceReader.ReadString(27554) & CStr(_printerControl.QueueCount)
            lblPrinterPauseState.Text = Trim(Replace(_printerControl.PauseFlag, StringResourceReader.ReadString(27575), StringResourceReader.ReadString(27588)))
            lblPrinterMediaState.Text = Trim(Replace(_printerControl.PaperOutFlag, StringResourceReader.ReadString(27609), StringResourceReader.ReadString(27628)))
            lblPrinterRibbonState.Text = Trim(Replace(_printerControl.RibbonOutFlag, StringResourceReader.ReadString(27649), StringResourceReader.ReadString(27670)))
        End If
        lblPrinterQueueCount.Visible = _isSapEnabled
        lblPrinterPauseState.Visible = _isSapEnabled
        lblPrinterMediaState.Visible = _isSapEnabled
        lblPrinterRibbonState.Visible = _isSapEnabled

    End Sub
End Class
