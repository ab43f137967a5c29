' Event handlers for the form's print-mode radio buttons, product list, quantity text boxes and
' printer-state toggle. Each handler copies a control's state into a form field and then
' recalculates: the mode and product handlers call SetControlStates, and the text-box handlers
' call UpdateTagIdRanges. Each text box has a Validate and a Format handler. Validate colours the
' box pink or white from IsValidNumericInput and stores the parsed value or a fallback, while
' Format rewrites a valid entry in a normalised form. Most bounds, flags and fallbacks come from
' ResourceReader.ReadInt32 and label texts from StringResourceReader.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports App.Holders

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Both branches overwrite _printMode, so the mode follows this button's current Checked state,
    ''' and SetControlStates then refreshes the controls against it.
    ''' </summary>
    Private Sub HandlePrintLabelOnlyChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If radPrintLabelOnly.Checked Then
            _printMode = CType(ResourceReader.ReadInt32(4808), PrintMode)
        Else
            _printMode = CType(ResourceReader.ReadInt32(4812), PrintMode)
        End If

        SetControlStates()

    End Sub

    ''' <summary>
    ''' Works the same way as HandlePrintLabelOnlyChanged but reads its two mode values from other
    ''' resource slots.
    ''' </summary>
    Private Sub HandlePrintLabelAndUpdateSAPChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If radPrintLabelAndUpdateSAP.Checked Then
            _printMode = CType(ResourceReader.ReadInt32(4816), PrintMode)
        Else
            _printMode = CType(ResourceReader.ReadInt32(4820), PrintMode)
        End If

        SetControlStates()

    End Sub

    Private Sub HandleProductSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)

        ' Only indices at or above the threshold read from resources are used, and e.ItemIndex
        ' indexes _products directly, so the list items must stay in the same order as _products.
        If e.ItemIndex >= ResourceReader.ReadInt32(4824) Then
            _selectedProduct = _products(e.ItemIndex)
            SetControlStates()
        End If
    End Sub

    Private Sub ValidateProductionLineNum(ByVal sender As Object, ByVal e As System.EventArgs)

        ' UpdateTagIdRanges runs at the end whether or not the entry is valid.
        If Not IsValidNumericInput(Trim(txtProductionLineNum.Text), ResourceReader.ReadInt32(4828), ResourceReader.ReadInt32(4832), ResourceReader.ReadInt32(4836) <> 0) Then
            txtProductionLineNum.BackColor = Color.Pink
        Else
            txtProductionLineNum.BackColor = Color.White
            ' Only a valid entry is converted; an invalid one leaves the label as it was.
            Dim isLineNumChanged As Boolean = (If(CInt(txtProductionLineNum.Text) = My.Settings.LineNum, 1, 0) = ResourceReader.ReadInt32(4840))
            ' The label always shows the saved My.Settings.LineNum, using the same format string
            ' that FormatProductionLineNum applies to the box, and it is shown only when the
            ' equality result (1 or 0) matches the resource value.
            lblProductionLineNumChanged.Text = StringResourceReader.ReadString(27510) & My.Settings.LineNum.ToString(StringResourceReader.ReadString(1755)) & StringResourceReader.ReadString(27551)
            lblProductionLineNumChanged.Visible = isLineNumChanged
        End If

        UpdateTagIdRanges()

    End Sub

    Private Sub FormatProductionLineNum(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The bounds and flag are read from different resource slots than those in
        ' ValidateProductionLineNum.
        If IsValidNumericInput(Trim(txtProductionLineNum.Text), ResourceReader.ReadInt32(4844), ResourceReader.ReadInt32(4848), ResourceReader.ReadInt32(4852) <> 0) Then
            txtProductionLineNum.Text = CInt(Trim(txtProductionLineNum.Text)).ToString(StringResourceReader.ReadString(1755))
        End If

        UpdateTagIdRanges()

    End Sub

    Private Sub ValidatePrintedPalletQty(ByVal sender As Object, ByVal e As EventArgs)

        If Not IsValidNumericInput(Trim(txtPrintedPalletQty.Text), ResourceReader.ReadInt32(4856), ResourceReader.ReadInt32(4860), ResourceReader.ReadInt32(4864) <> 0) Then
            txtPrintedPalletQty.BackColor = Color.Pink
            ' An invalid entry stores the fallback value, so _printedPalletQty always holds a
            ' number for the code that follows.
            _printedPalletQty = ResourceReader.ReadInt32(4868)
        Else
            txtPrintedPalletQty.BackColor = Color.White
            _printedPalletQty = CInt(txtPrintedPalletQty.Text)
        End If

        ' _selectedProduct is used without a check, so a product must be selected before this
        ' handler runs.
        Dim isFullPallet As Boolean = (If(_printedPalletQty = _selectedProduct.MaxPerPallet, 1, 0) = ResourceReader.ReadInt32(4872))
        lblPrintedPalletQtyChanged.Text = StringResourceReader.ReadString(27510) & _selectedProduct.MaxPerPallet.ToString() & StringResourceReader.ReadString(27551)
        lblPrintedPalletQtyChanged.Visible = isFullPallet

        ' The current texts are saved before both boxes are overwritten, and the Enabled test
        ' limits the saving to the pass where the product label box is still enabled.
        If isFullPallet And txtProductLabelQty.Enabled Then
            _savedProductLabelQty = txtProductLabelQty.Text
            _savedPalletLabelQty = txtPalletLabelQty.Text
            txtProductLabelQty.Text = ResourceReader.ReadInt32(4876).ToString()
            txtProductLabelQty.Enabled = ResourceReader.ReadInt32(4880) <> 0
            txtPalletLabelQty.Text = ResourceReader.ReadInt32(4884).ToString()
            txtPalletLabelQty.Enabled = ResourceReader.ReadInt32(4888) <> 0
        ElseIf If(isFullPallet, 1, 0) = ResourceReader.ReadInt32(4892) And If(txtProductLabelQty.Enabled, 1, 0) = ResourceReader.ReadInt32(4896) Then
            txtProductLabelQty.Text = _savedProductLabelQty
            txtProductLabelQty.Enabled = ResourceReader.ReadInt32(4900) <> 0
            txtPalletLabelQty.Text = _savedPalletLabelQty
            txtPalletLabelQty.Enabled = ResourceReader.ReadInt32(4904) <> 0
        End If

        UpdateTagIdRanges()

    End Sub

    Private Sub FormatPrintedPalletQty(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Trimming and converting with CInt drops padding and leading zeros, so " 007" becomes
        ' "7".
        If IsValidNumericInput(Trim(txtPrintedPalletQty.Text), ResourceReader.ReadInt32(4908), ResourceReader.ReadInt32(4912), ResourceReader.ReadInt32(4916) <> 0) Then
            txtPrintedPalletQty.Text = CInt(Trim(txtPrintedPalletQty.Text)).ToString()
        End If

        UpdateTagIdRanges()

    End Sub

    Private Sub ValidateProductLabelQty(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The upper bound here is _maxProductLabelQty, not a stored limit, so a change to that field
        ' changes what counts as valid.
        If Not IsValidNumericInput(Trim(txtProductLabelQty.Text), ResourceReader.ReadInt32(4920), _maxProductLabelQty, ResourceReader.ReadInt32(4924) <> 0) Then
            txtProductLabelQty.BackColor = Color.Pink
            ' An invalid entry stores the fallback, so _productLabelQty always holds a number for
            ' UpdateTagIdRanges.
            _productLabelQty = ResourceReader.ReadInt32(4928)
        Else
            txtProductLabelQty.BackColor = Color.White
            _productLabelQty = CInt(txtProductLabelQty.Text)
        End If
        UpdateTagIdRanges()

    End Sub

    Private Sub FormatProductLabelQty(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Uses the same _maxProductLabelQty upper bound as ValidateProductLabelQty, so both
        ' handlers accept the same upper range.
        If IsValidNumericInput(Trim(txtProductLabelQty.Text), ResourceReader.ReadInt32(4932), _maxProductLabelQty, ResourceReader.ReadInt32(4936) <> 0) Then
            txtProductLabelQty.Text = CInt(Trim(txtProductLabelQty.Text)).ToString()
        End If
        UpdateTagIdRanges()

    End Sub

    Private Sub ValidatePalletLabelQty(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The upper bound is _maxPalletLabelQty.
        If Not IsValidNumericInput(Trim(txtPalletLabelQty.Text), ResourceReader.ReadInt32(4940), _maxPalletLabelQty, ResourceReader.ReadInt32(4944) <> 0) Then
            txtPalletLabelQty.BackColor = Color.Pink
            ' As in the product label handler, an invalid entry stores a fallback instead of
            ' leaving the old value.
            _palletLabelQty = ResourceReader.ReadInt32(4948)
        Else
            txtPalletLabelQty.BackColor = Color.White
            _palletLabelQty = CInt(txtPalletLabelQty.Text)
        End If
        UpdateTagIdRanges()

    End Sub

    Private Sub FormatPalletLabelQty(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Shares the _maxPalletLabelQty upper bound with ValidatePalletLabelQty.
        If IsValidNumericInput(Trim(txtPalletLabelQty.Text), ResourceReader.ReadInt32(4952), _maxPalletLabelQty, ResourceReader.ReadInt32(4956) <> 0) Then
            txtPalletLabelQty.Text = CInt(Trim(txtPalletLabelQty.Text)).ToString()
        End If
        UpdateTagIdRanges()

    End Sub

    Private Sub TogglePrinterStateVisibility(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The new state comes from comparing the old state (1 or 0) with a resource value, so each
        ' call sets the flag from its previous value.
        _showPrinterState = (If(_showPrinterState, 1, 0) = ResourceReader.ReadInt32(4960))
        If _showPrinterState Then
            ' _printerControl is read only when the labels are being shown, so they hold the
            ' values from the moment of the toggle and this handler does not refresh them.
            lblPrinterQueueCount.Text = StringResourceReader.ReadString(27554) & CStr(_printerControl.QueueCount)
            ' Each flag string has one resource substring replaced by another and is then trimmed.
            lblPrinterPauseState.Text = Trim(Replace(_printerControl.PauseFlag, StringResourceReader.ReadString(27575), StringResourceReader.ReadString(27588)))
            lblPrinterMediaState.Text = Trim(Replace(_printerControl.PaperOutFlag, StringResourceReader.ReadString(27609), StringResourceReader.ReadString(27628)))
            lblPrinterRibbonState.Text = Trim(Replace(_printerControl.RibbonOutFlag, StringResourceReader.ReadString(27649), StringResourceReader.ReadString(27670)))
        End If
        ' All four labels are shown or hidden together, whichever way the flag went.
        lblPrinterQueueCount.Visible = _showPrinterState
        lblPrinterPauseState.Visible = _showPrinterState
        lblPrinterMediaState.Visible = _showPrinterState
        lblPrinterRibbonState.Visible = _showPrinterState

    End Sub
End Class
