Imports System.ComponentModel
Imports App.Holders

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Private Data Members"
' Database Manager

#End Region

#Region "Private Methods"

Private Sub HandleStartPrinting(sender As Object, e As EventArgs)
    If _printState = ResourceReader.ReadInt32(4964) Then
        If _selectedCertificate IsNot Nothing Then
            ' The certificate record is written only when the first call returns False.
            If Not _dbManager.CertHistoryExists(_productionStatus.RunDate, _productionStatus.LineNum.ToString(), _selectedProduct.ProductId) Then
                _dbManager.InsertCertHistory(_productionStatus.RunDate, _productionStatus.LineNum.ToString(), _selectedProduct.ProductId, _selectedCertificate)
            End If
        End If
        btnStart.Enabled = ResourceReader.ReadInt32(4968) <> 0
        btnPause.Enabled = ResourceReader.ReadInt32(4972) <> 0
        btnCancelPrinting.Enabled = ResourceReader.ReadInt32(4976) <> 0
        btnOptions.Enabled = ResourceReader.ReadInt32(4980) <> 0
        btnBack.Enabled = ResourceReader.ReadInt32(4984) <> 0
        btnNext.Enabled = ResourceReader.ReadInt32(4988) <> 0
        btnCancel.Enabled = ResourceReader.ReadInt32(4992) <> 0
        ' Both counters are reset before the worker starts, because the print loops begin from
        ' them.
        ProductLabelsPrinted = ResourceReader.ReadInt32(4996)
        PalletLabelsPrinted = ResourceReader.ReadInt32(5000)
        bgwPrintLabels.WorkerReportsProgress = ResourceReader.ReadInt32(5004) <> 0
        bgwPrintLabels.WorkerSupportsCancellation = ResourceReader.ReadInt32(5008) <> 0
        _printState = CType(ResourceReader.ReadInt32(5012), PrintState)
        _printStartedAt = DateTime.Now
        ' The worker starts last, after the buttons and worker flags are set.
        bgwPrintLabels.RunWorkerAsync()
    End If
End Sub

Private Sub HandlePausePrinting(sender As Object, e As EventArgs)
    ' The mode is compared as an offset from a base value, so these two cases switch between two
    ' neighbouring states. The mode is set before the worker is cancelled or restarted, so the
    ' completion handler sees the new state.
    Select Case _printState - ResourceReader.ReadInt32(5016)
        Case 0
            _printState = CType(ResourceReader.ReadInt32(5020), PrintState)
            bgwPrintLabels.CancelAsync()
            btnPause.Text = StringResourceReader.ReadString(27693)
        Case 1
            _printState = CType(ResourceReader.ReadInt32(5024), PrintState)
            bgwPrintLabels.RunWorkerAsync()
            btnPause.Text = StringResourceReader.ReadString(25024)
    End Select
End Sub

Private Sub HandleCancelPrinting(sender As Object, e As EventArgs)
    Select Case _printState - ResourceReader.ReadInt32(5028)
        Case 0
            _printState = CType(ResourceReader.ReadInt32(5032), PrintState)
            bgwPrintLabels.CancelAsync()
        ' This case has no body, so this mode also goes on to the save and prompt below. Every
        ' other mode leaves at once.
        Case 1
        Case Else
            Return
    End Select
    UpdatePrintProgress()
    ' The prompt can appear while a cancelled worker is still finishing its current label.
    If MessageBox.Show(StringResourceReader.ReadString(27708), StringResourceReader.ReadString(27811), CType(ResourceReader.ReadInt32(5036), MessageBoxButtons), CType(ResourceReader.ReadInt32(5040), MessageBoxIcon), CType(ResourceReader.ReadInt32(5044), MessageBoxDefaultButton)) = ResourceReader.ReadInt32(5048) Then
        _printState = CType(ResourceReader.ReadInt32(5056), PrintState)
        btnPause.Enabled = ResourceReader.ReadInt32(5060) <> 0
        btnCancelPrinting.Enabled = ResourceReader.ReadInt32(5064) <> 0
        SetControlStates()
    ElseIf _printState = ResourceReader.ReadInt32(5068) Then
        ' A worker cancelled above must finish its label before it can be started again.
        Do While bgwPrintLabels.IsBusy
            Application.DoEvents()
        Loop
        _printState = CType(ResourceReader.ReadInt32(5072), PrintState)
        bgwPrintLabels.RunWorkerAsync()
    End If
End Sub

''' <summary>
''' This method performs the backgroundworker operation.
''' Note: Do not update the GUI in this method.
''' </summary>
''' <param name="sender"></param>
''' <param name="e"></param>
''' <remarks></remarks>
Private Sub PrintLabelsWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
    _printerControl.SendLabelFormat(GetLabelTemplateName())
    Dim job As LabelJob
    ' The reader id is built once per run, so every tag record in this run gets the same value.
    Dim readerId As String = GetReaderId() & StringResourceReader.ReadString(2575)
    Dim queueLimit As Integer = My.Settings.PrintBufferMax
    ' One print mode replaces the configured queue limit with a fixed one.
    If _printMode = ResourceReader.ReadInt32(5076) Then
        queueLimit = ResourceReader.ReadInt32(5080)
    End If

    job = _productLabelJob
    Dim labelText As String
    Dim labelText2 As String
    ' The loop resumes one step past ProductLabelsPrinted, so a run that was stopped and restarted carries
    ' on after the last label already recorded instead of printing it again.
    For productLabel As Integer = ProductLabelsPrinted + ResourceReader.ReadInt32(5084) To _productLabelQty Step ResourceReader.ReadInt32(5104)
        ' This wait holds back sending while the printer queue is at queueLimit, and it is
        ' entered on a stop request too, which is checked here before every label.
        Do While _printerControl.QueueCount >= queueLimit OrElse bgwPrintLabels.CancellationPending
            If bgwPrintLabels.CancellationPending Then
                e.Cancel = ResourceReader.ReadInt32(5088) <> 0
                Return
            End If
            Threading.Thread.Sleep(ResourceReader.ReadInt32(5092))
        Loop

        If job.CertInfo IsNot Nothing Then
            labelText = LabelCreator.BuildCertOfCompLabel(job.Product, job.IssueDate, job.Tag, job.CertInfo)
        Else
            labelText = LabelCreator.BuildProductLabelFormat(job.Product, job.DateCode, job.Tag)
        End If
        _printerControl.SendLabelFormat(labelText)
        _dbManager.LogTagActivity(job.Tag, _sensorId, _readerId, Nothing)
        If _printMode = ResourceReader.ReadInt32(5096) Then
            job.ObsTime = DateTime.Now
            job.ObsId = job.ObsTime.ToString(StringResourceReader.ReadString(1573))
            _dbManager.UpdateTagStatus(job.Tag, readerId)
            _dbManager.LogTagActivity(job.Tag, "", readerId, job.ObsId)
            SAPAIIControl.GetInstance().SendTagToSAP("", readerId, job.ObsId, job.Tag.ToString())
        End If
        ' The offset moves on only after the status update, so the tag stored in the database is
        ' the tag on the label just sent.
        job.AdvanceOffset()
        ' ProductLabelsPrinted changes only after the label is sent and its status stored, so on
        ' cancellation it counts only labels that reached the printer.
        ProductLabelsPrinted = productLabel
        bgwPrintLabels.ReportProgress(ResourceReader.ReadInt32(5100))
    Next

    job = _palletLabelJob
    ' The second batch starts only after the first loop has finished, and it resumes from
    ' PalletLabelsPrinted in the same way.
    For palletLabel As Integer = PalletLabelsPrinted + ResourceReader.ReadInt32(5108) To _palletLabelQty Step ResourceReader.ReadInt32(5120)
        Do While _printerControl.QueueCount >= queueLimit OrElse bgwPrintLabels.CancellationPending
            If bgwPrintLabels.CancellationPending Then
                e.Cancel = ResourceReader.ReadInt32(5112) <> 0
                Return
            End If
        Loop

        labelText2 = LabelCreator.BuildPalletLabelFormat(job.Product, job.Tag, _printedPalletQty)
        _printerControl.SendLabelFormat(labelText2)
        _dbManager.LogTagActivity(job.Tag, _sensorId, _readerId, Nothing)
        job.AdvanceOffset()
        PalletLabelsPrinted = palletLabel
        bgwPrintLabels.ReportProgress(ResourceReader.ReadInt32(5116))
    Next
End Sub

Private Sub ReportPrintProgress(sender As Object, e As ProgressChangedEventArgs)
    ' Progress events are raised on the UI thread, so the display can be refreshed here.
    UpdatePrintProgress()
End Sub

''' <summary>
''' This method handles the completion of the background worker thread.
''' </summary>
''' <param name="sender"></param>
''' <param name="e"></param>
''' <remarks></remarks>
Private Sub FinishPrintWork(sender As Object, e As RunWorkerCompletedEventArgs)
    ' When the completion check on e fails, the mode moves on. Otherwise the mode set by the
    ' handler that stopped the worker is kept.
    If Not e.Cancelled Then
        _printState = CType(ResourceReader.ReadInt32(5124), PrintState)
    End If
    UpdatePrintProgress()
    If _printState = ResourceReader.ReadInt32(5128) Then
        btnStart.Enabled = ResourceReader.ReadInt32(5132) <> 0
        btnPause.Enabled = ResourceReader.ReadInt32(5136) <> 0
        btnCancelPrinting.Enabled = ResourceReader.ReadInt32(5140) <> 0
    End If
    SetControlStates()
End Sub

''' <summary>
''' Method to reset the appplication to the beginning of the state machine.
''' </summary>
''' <remarks></remarks>
Private Sub ResetForm()

    ' Reset the GUI
    radPrintLabelOnly.Checked = ResourceReader.ReadInt32(5144) <> 0
    radPrintLabelAndUpdateSAP.Checked = ResourceReader.ReadInt32(5148) <> 0
    _printMode = CType(ResourceReader.ReadInt32(5152), PrintMode)
    pnlSelectMode.Visible = ResourceReader.ReadInt32(5156) <> 0
    pnlSelectProduct.Visible = ResourceReader.ReadInt32(5160) <> 0
    pnlEnterQuantities.Visible = ResourceReader.ReadInt32(5164) <> 0
    pnlPrintLabels.Visible = ResourceReader.ReadInt32(5168) <> 0
    _wizardStep = CType(ResourceReader.ReadInt32(5172), WizardStep)
    ' SetControlStates runs while _wizardStep holds this temporary value, and the state is changed
    ' again straight after.
    SetControlStates()
    _wizardStep = CType(ResourceReader.ReadInt32(5176), WizardStep)

    ' Set states to initial conditions
    _products = Nothing
    _selectedProduct = Nothing
    _selectedCertificate = Nothing
    _productionStatus = Nothing
    _productLabelJob = Nothing
    _palletLabelJob = Nothing
    _maxProductLabelQty = ResourceReader.ReadInt32(5180)
    _maxPalletLabelQty = ResourceReader.ReadInt32(5184)
    _productLabelQty = ResourceReader.ReadInt32(5188)
    _palletLabelQty = ResourceReader.ReadInt32(5192)
    _printState = CType(ResourceReader.ReadInt32(5196), PrintState)
    _productLabelsPrinted = ResourceReader.ReadInt32(5200)
    _palletLabelsPrinted = ResourceReader.ReadInt32(5204)

    ' The product list is enabled and filled only when the check on the database manager passes.
    If _dbManager.IsOpen Then
        lsvProducts.Enabled = ResourceReader.ReadInt32(5208) <> 0
        PopulateProductList()
    End If
    SetControlStates()
End Sub

#End Region

End Class
