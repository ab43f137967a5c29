Partial Public Class MainForm
    Inherits Form

#Region " Printed label counts "

    ''' <summary>
    ''' Each get and set takes _syncRoot, so a single read or write is atomic. An increment such as
    ''' ProductLabelsPrinted += 1 takes the lock twice, so concurrent increments can still lose counts.
    ''' </summary>
    Private Property ProductLabelsPrinted() As Integer
        Get
            SyncLock _syncRoot
                Return _productLabelsPrinted
            End SyncLock
        End Get
        Set(ByVal Value As Integer)
            SyncLock _syncRoot
                _productLabelsPrinted = Value
            End SyncLock
        End Set
    End Property
    ''' <summary>
    ''' Shares _syncRoot with ProductLabelsPrinted, so access to the two counters is serialized against each
    ''' other.
    ''' </summary>
    Private Property PalletLabelsPrinted() As Integer
        Get
            SyncLock _syncRoot
                Return _palletLabelsPrinted
            End SyncLock
        End Get
        Set(ByVal Value As Integer)
            SyncLock _syncRoot
                _palletLabelsPrinted = Value
            End SyncLock
        End Set
    End Property
#End Region

#Region " Form Events "

    ''' <summary>
    ''' There is no Handles clause, so this and the handlers below run only when attached with
    ''' AddHandler.
    ''' </summary>
    Private Sub HandleOptions(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowOptionsDialog()
    End Sub

    Private Sub HandleCopiesChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowOptionsDialog()
    End Sub

    Private Sub HandleStartOver(ByVal sender As Object, ByVal e As System.EventArgs)
        ResetForm()
    End Sub

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        _dbManager = DBManager.GetInstance()
        _dbManager.OpenDatabase()
        _printerControl = New PrinterControl()
        AddHandler _printerControl.StatusChanged, AddressOf OnPrinterStatusChanged
        _printerControl.SetCommPort(My.Settings.AppSerialPortName)
        _printerControl.Start()
        Dim sap As SAPAIIControl = SAPAIIControl.GetInstance()
        AddHandler sap.ObservationSentToSAP, AddressOf _dbManager.LogSAPPost
        AddHandler sap.ReplyReceivedFromSAP, AddressOf _dbManager.LogSAPReply
        AddHandler sap.ObservationSentToSAP, AddressOf OnSAPPostSent
        AddHandler sap.ReplyReceivedFromSAP, AddressOf OnSAPReplyReceived
        sap.StartBELMEDEXListener()
        AddHandler SAPPingControl.GetInstance().StatusChanged, AddressOf OnSAPStatusChanged
        SAPPingControl.GetInstance().Start()
        OnSAPStatusChanged(SAPPingControl.GetInstance().Status)
        ResetForm()
        tmrCheckDB.Enabled = True
    End Sub

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        _printerControl.Stop()
        SAPPingControl.GetInstance().Stop()
        SAPAIIControl.GetInstance().StopBELMEDEXListener()
        _dbManager.CloseDatabase()
    End Sub

    ''' <summary>
    ''' Reopens a closed database; when it comes back the product list is filled again, and the
    ''' error label shows while it stays closed.
    ''' </summary>
    Private Sub HandleRefreshTick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not _dbManager.IsOpen Then
            _dbManager.OpenDatabase()
        End If
        If _dbManager.IsOpen And lblDBError.Visible Then
            lsvProducts.Enabled = True
            PopulateProductList()
        End If
        lblDBError.Visible = Not _dbManager.IsOpen
    End Sub

    ''' <summary>
    ''' Each step's panel is left and the next one entered; the step is set first, because the
    ''' entering methods end in SetControlStates.
    ''' </summary>
    Private Sub HandleNext(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case _wizardStep
            Case WizardStep.Step1
                LeaveSelectModeStep()
                _wizardStep = WizardStep.Step2
                EnterSelectProductStep()
            Case WizardStep.Step2
                LeaveSelectProductStep()
                _wizardStep = WizardStep.Step3
                EnterQuantitiesStep()
            Case WizardStep.Step3
                pnlEnterQuantities.Visible = False
                _wizardStep = WizardStep.Step4
                EnterPrintStep()
        End Select
    End Sub

    Private Sub HandleBack(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case _wizardStep
            Case WizardStep.Step2
                pnlSelectProduct.Visible = False
                pnlSelectMode.Visible = True
                _wizardStep = WizardStep.Step1
                SetControlStates()
            Case WizardStep.Step3
                pnlEnterQuantities.Visible = False
                _wizardStep = WizardStep.Step2
                EnterSelectProductStep()
        End Select
    End Sub

    Private Sub HandleClose(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The SAP events come on the ping, print and listener threads, so each handler re-posts
    ''' itself to the form before touching a control.
    ''' </summary>
    Private Sub OnSAPStatusChanged(ByVal NewStatus As Boolean)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SAPPingControl.StatusChangedDelegate(AddressOf OnSAPStatusChanged), NewStatus)
            Return
        End If
        radPrintLabelAndUpdateSAP.Visible = NewStatus
        lblSAPIsOffLine.Visible = Not NewStatus
        pnlSAPStatus.Visible = NewStatus
    End Sub

    Private Sub OnSAPPostSent(ByVal PostInfo As SAPAIIControl.SAPPostInfo)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SAPAIIControl.ObservationSentToSAPDelegate(AddressOf OnSAPPostSent), PostInfo)
            Return
        End If
        lblSAPTx.Text = PostInfo.ObsId & " " & PostInfo.StatusCode
    End Sub

    Private Sub OnSAPReplyReceived(ByVal ReplyInfo As SAPAIIControl.SAPReplyInfo)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SAPAIIControl.ReplyReceivedFromSAPDelegate(AddressOf OnSAPReplyReceived), ReplyInfo)
            Return
        End If
        lblSAPRx.Text = ReplyInfo.Id
        txtSAPLastReply.Text = ReplyInfo.ToString()
    End Sub

#End Region

End Class
