' Keeps the main form's label-printing wizard in step with its state: it refreshes the product and
' pallet progress text and bars from the printed counts, sets which navigation buttons are shown
' and enabled at each wizard step, and reacts to printer status changes. SetControlStates reads
' _wizardStep, _printState, _printMode and both label quantities, and uses IsValidNumericInput for
' the step where the line number and pallet quantity are typed. ShowOptionsDialog sets the
' database check timer around the options dialog and, on an accepted result, reopens the database
' and recomputes the button states. Flags, thresholds and text fragments come from ResourceReader
' and StringResourceReader rather than literals.
Imports System.Text.RegularExpressions
Imports App.Holders

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

#Region "Progress and control state handling"

    ''' <summary>
    ''' Product label progress is measured against _productLabelQty and pallet label progress against
    ''' _palletLabelQty.
    ''' Each bar gets the same count that was used to build its text.
    ''' </summary>
    Private Sub UpdatePrintProgress()
        ' The count is read once, so the label text and the bar for the product labels show the
        ' same number even if ProductLabelsPrinted changes meanwhile.
        Dim count As Integer = ProductLabelsPrinted
        Select Case _printState
            Case PrintState.First, PrintState.Second
                ' The resource value is tested before the quantity, so a count equal to it gets
                ' that message even when it is also below _productLabelQty; otherwise a running
                ' count form is shown below the quantity and a finished form once the count
                ' reaches or passes it.
                If count = ResourceReader.ReadInt32(5392) Then
                    lblPrintingProductLabels.Text = _productLabelQty.ToString() & StringResourceReader.ReadString(27932)
                ElseIf count < _productLabelQty Then
                    lblPrintingProductLabels.Text = StringResourceReader.ReadString(28139) & count.ToString() & StringResourceReader.ReadString(28186) & _productLabelQty.ToString()
                Else
                    lblPrintingProductLabels.Text = _productLabelQty.ToString() & StringResourceReader.ReadString(28195)
                End If
            Case PrintState.Third, PrintState.Fourth, PrintState.Fifth, PrintState.Sixth
                ' In the later print states the count and quantity are shown only when the count
                ' exceeds a resource threshold; at or below it a fixed message replaces them.
                If count > ResourceReader.ReadInt32(5396) Then
                    lblPrintingProductLabels.Text = count.ToString() & StringResourceReader.ReadString(28186) & _productLabelQty.ToString() & StringResourceReader.ReadString(28195)
                Else
                    lblPrintingProductLabels.Text = StringResourceReader.ReadString(28242)
                End If
        End Select
        ' The value is assigned without clamping, so the count must lie within the bar's Minimum
        ' and Maximum or ProgressBar throws ArgumentOutOfRangeException.
        pgbProductLabels.Value = count

        ' The same local is reused for the pallet label count, so the product label count is no
        ' longer available below.
        count = PalletLabelsPrinted
        Select Case _printState
            Case PrintState.First, PrintState.Second
                If count = ResourceReader.ReadInt32(5400) Then
                    lblPrintingPalletLabels.Text = _palletLabelQty.ToString() & StringResourceReader.ReadString(28082)
                ElseIf count < _palletLabelQty Then
                    lblPrintingPalletLabels.Text = StringResourceReader.ReadString(28293) & count.ToString() & StringResourceReader.ReadString(28186) & _palletLabelQty.ToString()
                Else
                    lblPrintingPalletLabels.Text = _palletLabelQty.ToString() & StringResourceReader.ReadString(28338)
                End If
            Case PrintState.Third, PrintState.Fourth, PrintState.Fifth, PrintState.Sixth
                If count > ResourceReader.ReadInt32(5404) Then
                    lblPrintingPalletLabels.Text = count.ToString() & StringResourceReader.ReadString(28186) & _palletLabelQty.ToString() & StringResourceReader.ReadString(28338)
                Else
                    lblPrintingPalletLabels.Text = StringResourceReader.ReadString(28383)
                End If
        End Select
        ' Same range rule as the product bar: the pallet count must fit pgbPalletLabels' Minimum
        ' and Maximum.
        pgbPalletLabels.Value = count
    End Sub

    Private Sub ShowOptionsDialog()
        ' The Finally block disposes the dialog even when ShowDialog or OpenDatabase throws.
        Dim dialog As OptionsDialog = New OptionsDialog(_printerControl, ResourceReader.ReadInt32(5408) <> 0)
        Try
            ' The timer's Enabled state is set before the dialog and set again after it, so
            ' database polling while the dialog is open is controlled apart from polling
            ' afterwards.
            tmrCheckDB.Enabled = ResourceReader.ReadInt32(5412) <> 0
            ' Only when the dialog result matches the resource value are the database reopened,
            ' the timer interval reset and the buttons recomputed.
            If CInt(dialog.ShowDialog()) = ResourceReader.ReadInt32(5416) Then
                _dbManager.OpenDatabase()
                tmrCheckDB.Interval = ResourceReader.ReadInt32(5420)
                SetControlStates()
            End If
            tmrCheckDB.Enabled = ResourceReader.ReadInt32(5424) <> 0
        Finally
            If dialog IsNot Nothing Then
                dialog.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each step assigns only some button properties; whatever a step leaves alone keeps its
    ''' earlier value, so visibility set in Step0 carries into later steps and this must run after
    ''' every step or state change.
    ''' </summary>
    Private Sub SetControlStates()
        Select Case _wizardStep
            Case WizardStep.Step0
                btnBack.Visible = ResourceReader.ReadInt32(5428) <> 0
                btnBack.Enabled = ResourceReader.ReadInt32(5432) <> 0
                btnNext.Visible = ResourceReader.ReadInt32(5436) <> 0
                btnNext.Enabled = ResourceReader.ReadInt32(5440) <> 0
                btnCancel.Visible = ResourceReader.ReadInt32(5444) <> 0
                btnCancel.Enabled = ResourceReader.ReadInt32(5448) <> 0
                Me.CancelButton = btnCancel
                btnStartOver.Visible = ResourceReader.ReadInt32(5452) <> 0
                btnClose.Visible = ResourceReader.ReadInt32(5456) <> 0

            Case WizardStep.Step1
                btnBack.Enabled = ResourceReader.ReadInt32(5460) <> 0
                btnNext.Enabled = ResourceReader.ReadInt32(5464) <> 0
                ' This overwrites the assignment just above, so Next in Step1 depends only on
                ' whether _printMode equals the resource value.
                btnNext.Enabled = CInt(_printMode) = ResourceReader.ReadInt32(5468)

            Case WizardStep.Step2
                btnBack.Enabled = ResourceReader.ReadInt32(5472) <> 0
                Dim listFlag As Integer
                ' AndAlso skips reading the selection when the list is disabled; Next is enabled
                ' only for an enabled list whose selection count exceeds the threshold.
                If lsvProducts.Enabled AndAlso lsvProducts.SelectedIndices.Count > ResourceReader.ReadInt32(5476) Then
                    listFlag = ResourceReader.ReadInt32(5484)
                Else
                    listFlag = ResourceReader.ReadInt32(5480)
                End If
                btnNext.Enabled = listFlag <> 0

            Case WizardStep.Step3
                btnBack.Enabled = ResourceReader.ReadInt32(5488) <> 0
                Dim inputFlag As Integer
                ' Each text box has its own range and empty-text rule, and the two label
                ' quantities together must exceed a threshold; a failure of any one picks the
                ' other flag.
                If IsValidNumericInput(txtProductionLineNum.Text, ResourceReader.ReadInt32(5492), ResourceReader.ReadInt32(5496), ResourceReader.ReadInt32(5500) <> 0) AndAlso _
                   IsValidNumericInput(txtPrintedPalletQty.Text, ResourceReader.ReadInt32(5504), ResourceReader.ReadInt32(5508), ResourceReader.ReadInt32(5512) <> 0) AndAlso _
                   _productLabelQty + _palletLabelQty > ResourceReader.ReadInt32(5516) Then
                    inputFlag = ResourceReader.ReadInt32(5524)
                Else
                    inputFlag = ResourceReader.ReadInt32(5520)
                End If
                btnNext.Enabled = inputFlag <> 0

            Case WizardStep.Step4
                btnBack.Enabled = ResourceReader.ReadInt32(5528) <> 0
                btnNext.Enabled = ResourceReader.ReadInt32(5532) <> 0
                ' The print state is offset by a resource value and only results 0 or 1
                ' reconfigure the buttons; for instance, an offset of 2 selects the states with
                ' ordinals 2 and 3.
                Select Case CInt(_printState) - ResourceReader.ReadInt32(5536)
                    Case 0, 1
                        btnOptions.Enabled = ResourceReader.ReadInt32(5540) <> 0
                        btnBack.Visible = ResourceReader.ReadInt32(5544) <> 0
                        btnNext.Visible = ResourceReader.ReadInt32(5548) <> 0
                        btnCancel.Visible = ResourceReader.ReadInt32(5552) <> 0
                        btnStartOver.Visible = ResourceReader.ReadInt32(5556) <> 0
                        btnClose.Visible = ResourceReader.ReadInt32(5560) <> 0
                        ' Pressing Esc now triggers Close instead of Cancel.
                        Me.CancelButton = btnClose
                End Select
        End Select
    End Sub

#End Region

#Region "Printer handling"

    Private Function GetLabelTemplateName() As String
        Return StringResourceReader.ReadString(28432)
    End Function

    ''' <summary>
    ''' Printer status may arrive off the UI thread; the handler then re-posts itself through
    ''' BeginInvoke with the arguments packed into an array and returns at once, so the caller does
    ''' not wait.
    ''' </summary>
    Private Sub OnPrinterStatusChanged(ByVal printer As PrinterControl, ByVal isReady As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim handler As PrinterControl.StatusChangedDelegate = New PrinterControl.StatusChangedDelegate(AddressOf OnPrinterStatusChanged)
                Dim args(ResourceReader.ReadInt32(5564) - 1) As Object
                args(ResourceReader.ReadInt32(5568)) = printer
                args(ResourceReader.ReadInt32(5572)) = isReady
                Me.BeginInvoke(handler, args)
                Return
            End If

            ' A Static local keeps its value between calls on this form instance, remembering
            ' whether the logo graphic was sent.
            Static _isLogoSent As Boolean = ResourceReader.ReadInt32(5584) <> 0

            ' And evaluates both sides; the logo is sent only while connected and the flag
            ' matches, and the flag is then reassigned, which decides whether later status changes
            ' send it again.
            If _printerControl.IsConnected And (If(_isLogoSent, 1, 0) = ResourceReader.ReadInt32(5596)) Then
                _printerControl.SendZPLII(LabelCreator.GetPegDorbeviaLogoDGCmd())
                _isLogoSent = ResourceReader.ReadInt32(5600) <> 0
            End If
        Catch ex As Exception
            ' Exceptions are logged with their message and not rethrown, so a status callback
            ' never fails back into the printer control.
            DesktopApplication.WriteLog(StringResourceReader.ReadString(31430) & ex.Message, New Object(ResourceReader.ReadInt32(5604) - 1) {})
        End Try
    End Sub

#End Region

#Region "Input validation"

    ''' <summary>
    ''' Checks run in order: null or empty text, the regex pattern, Integer.Parse, then an inclusive
    ''' range; with minimum 1 and maximum 99, "99" passes and "100" fails.
    ''' </summary>
    Private Function IsValidNumericInput(ByVal text As String, ByVal minimum As Integer, ByVal maximum As Integer, ByVal allowEmpty As Boolean) As Boolean
        If String.IsNullOrEmpty(text) Then
            Return If(allowEmpty, 1, 0) = ResourceReader.ReadInt32(5608)
        End If

        If Not Regex.IsMatch(text, StringResourceReader.ReadString(31531)) Then
            Return ResourceReader.ReadInt32(5612) <> 0
        End If

        Dim value As Integer
        Try
            ' Parse throws on text the pattern lets through but Int32 cannot hold, such as too
            ' many digits; that case returns the failure flag.
            value = Integer.Parse(text)
        Catch ex As Exception
            Return ResourceReader.ReadInt32(5616) <> 0
        End Try

        If value < minimum Or maximum < value Then
            Return ResourceReader.ReadInt32(5620) <> 0
        End If
        Return ResourceReader.ReadInt32(5624) <> 0
    End Function

    Private Sub OnLayoutChanged()
    End Sub

#End Region

#Region "Serial numbers"

    ''' <summary>
    ''' Joins a resource prefix with the PrintBufferMax setting, formatted with a resource format
    ''' string.
    ''' </summary>
    Private Function BuildReaderId() As String
        Dim prefix As String = StringResourceReader.ReadString(2551)
        Dim number As Integer = My.Settings.PrintBufferMax
        Return prefix & number.ToString(StringResourceReader.ReadString(1755))
    End Function

    ''' <summary>
    ''' Returns BuildReaderId's result unchanged.
    ''' </summary>
    Private Function GetReaderId() As String
        Return BuildReaderId()
    End Function

#End Region

End Class
