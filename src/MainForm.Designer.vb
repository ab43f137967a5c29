Imports App.Holders

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.tlpWizard = New System.Windows.Forms.TableLayoutPanel
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.lblHeader = New System.Windows.Forms.Label
        Me.pnlWizardSteps = New System.Windows.Forms.Panel
        Me.pnlPrintLabels = New System.Windows.Forms.Panel
        Me.pnlSAPStatus = New System.Windows.Forms.Panel
        Me.lblSAPStatus = New System.Windows.Forms.Label
        Me.txtSAPLastReply = New System.Windows.Forms.TextBox
        Me.lblSAPTx = New System.Windows.Forms.Label
        Me.lblSAPRx = New System.Windows.Forms.Label
        Me.lblPrinterQueueCount = New System.Windows.Forms.Label
        Me.lblPrinterMediaState = New System.Windows.Forms.Label
        Me.lblPrinterRibbonState = New System.Windows.Forms.Label
        Me.lblPrinterPauseState = New System.Windows.Forms.Label
        Me.lblPrintLabels = New System.Windows.Forms.Label
        Me.lblPrintingProductLabels = New System.Windows.Forms.Label
        Me.pgbProductLabels = New System.Windows.Forms.ProgressBar
        Me.lblPrintingPalletLabels = New System.Windows.Forms.Label
        Me.pgbPalletLabels = New System.Windows.Forms.ProgressBar
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnPause = New System.Windows.Forms.Button
        Me.btnCancelPrinting = New System.Windows.Forms.Button
        Me.pnlSelectMode = New System.Windows.Forms.Panel
        Me.lblSAPIsOffLine = New System.Windows.Forms.Label
        Me.lblSelectMode = New System.Windows.Forms.Label
        Me.radPrintLabelOnly = New System.Windows.Forms.RadioButton
        Me.radPrintLabelAndUpdateSAP = New System.Windows.Forms.RadioButton
        Me.pnlSelectProduct = New System.Windows.Forms.Panel
        Me.lblSelectProduct = New System.Windows.Forms.Label
        Me.lblDBError = New System.Windows.Forms.Label
        Me.lsvProducts = New System.Windows.Forms.ListView
        Me.colProductId = New System.Windows.Forms.ColumnHeader
        Me.colDescription = New System.Windows.Forms.ColumnHeader
        Me.pnlEnterQuantities = New System.Windows.Forms.Panel
        Me.lblEnterLabelQuantities = New System.Windows.Forms.Label
        Me.lblProductId = New System.Windows.Forms.Label
        Me.lblProductDescription = New System.Windows.Forms.Label
        Me.lblPrintedPalletQty = New System.Windows.Forms.Label
        Me.txtPrintedPalletQty = New System.Windows.Forms.TextBox
        Me.lblPrintedPalletQtyChanged = New System.Windows.Forms.Label
        Me.lblProductionLineNum = New System.Windows.Forms.Label
        Me.txtProductionLineNum = New System.Windows.Forms.TextBox
        Me.lblProductionLineNumChanged = New System.Windows.Forms.Label
        Me.lblProductLabelQty = New System.Windows.Forms.Label
        Me.txtProductLabelQty = New System.Windows.Forms.TextBox
        Me.lblProductTagIdRange = New System.Windows.Forms.Label
        Me.lblPalletLabelQty = New System.Windows.Forms.Label
        Me.txtPalletLabelQty = New System.Windows.Forms.TextBox
        Me.lblPalletTagIdRange = New System.Windows.Forms.Label
        Me.pnlNavigation = New System.Windows.Forms.Panel
        Me.lblNavigatorSeparator = New System.Windows.Forms.Label
        Me.btnOptions = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnStartOver = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.tmrCheckDB = New System.Windows.Forms.Timer(Me._components)
        Me.bgwPrintLabels = New System.ComponentModel.BackgroundWorker
        Me.tlpWizard.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.pnlWizardSteps.SuspendLayout()
        Me.pnlPrintLabels.SuspendLayout()
        Me.pnlSAPStatus.SuspendLayout()
        Me.pnlSelectMode.SuspendLayout()
        Me.pnlSelectProduct.SuspendLayout()
        Me.pnlEnterQuantities.SuspendLayout()
        Me.pnlNavigation.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpWizard
        '
        Me.tlpWizard.ColumnCount = ResourceReader.ReadInt32(2884)
        Me.tlpWizard.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceReader.ReadInt32(2888), System.Windows.Forms.SizeType), ResourceReader.ReadSingle(2892)))
        Me.tlpWizard.Controls.Add(Me.pnlHeader, ResourceReader.ReadInt32(2896), ResourceReader.ReadInt32(2900))
        Me.tlpWizard.Controls.Add(Me.pnlWizardSteps, ResourceReader.ReadInt32(2904), ResourceReader.ReadInt32(2908))
        Me.tlpWizard.Controls.Add(Me.pnlNavigation, ResourceReader.ReadInt32(2912), ResourceReader.ReadInt32(2916))
        Me.tlpWizard.Dock = CType(ResourceReader.ReadInt32(2920), System.Windows.Forms.DockStyle)
        Me.tlpWizard.Location = New System.Drawing.Point(ResourceReader.ReadInt32(2924), ResourceReader.ReadInt32(2928))
        Me.tlpWizard.Name = StringResourceReader.ReadString(24012)
        Me.tlpWizard.RowCount = ResourceReader.ReadInt32(2932)
        Me.tlpWizard.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceReader.ReadInt32(2936), System.Windows.Forms.SizeType), ResourceReader.ReadSingle(2940)))
        Me.tlpWizard.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceReader.ReadInt32(2944), System.Windows.Forms.SizeType), ResourceReader.ReadSingle(2948)))
        Me.tlpWizard.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceReader.ReadInt32(2952), System.Windows.Forms.SizeType), ResourceReader.ReadSingle(2956)))
        Me.tlpWizard.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceReader.ReadInt32(2960), System.Windows.Forms.SizeType), ResourceReader.ReadSingle(2964)))
        Me.tlpWizard.Size = New System.Drawing.Size(ResourceReader.ReadInt32(2968), ResourceReader.ReadInt32(2972))
        Me.tlpWizard.TabIndex = ResourceReader.ReadInt32(2976)
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlHeader.Controls.Add(Me.lblHeader)
        Me.pnlHeader.Dock = CType(ResourceReader.ReadInt32(2980), System.Windows.Forms.DockStyle)
        Me.pnlHeader.Location = New System.Drawing.Point(ResourceReader.ReadInt32(2984), ResourceReader.ReadInt32(2988))
        Me.pnlHeader.Margin = New System.Windows.Forms.Padding(ResourceReader.ReadInt32(2992))
        Me.pnlHeader.Name = StringResourceReader.ReadString(24031)
        Me.pnlHeader.Size = New System.Drawing.Size(ResourceReader.ReadInt32(2996), ResourceReader.ReadInt32(3000))
        Me.pnlHeader.TabIndex = ResourceReader.ReadInt32(3004)
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = ResourceReader.ReadInt32(3008) <> 0
        Me.lblHeader.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3012), CType(ResourceReader.ReadInt32(3016), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3020), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3024)))
        Me.lblHeader.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3028), ResourceReader.ReadInt32(3032))
        Me.lblHeader.Name = StringResourceReader.ReadString(24050)
        Me.lblHeader.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3036), ResourceReader.ReadInt32(3040))
        Me.lblHeader.TabIndex = ResourceReader.ReadInt32(3044)
        Me.lblHeader.Text = StringResourceReader.ReadString(24069)
        '
        'pnlWizardSteps
        '
        Me.pnlWizardSteps.Controls.Add(Me.pnlSelectMode)
        Me.pnlWizardSteps.Controls.Add(Me.pnlSelectProduct)
        Me.pnlWizardSteps.Controls.Add(Me.pnlEnterQuantities)
        Me.pnlWizardSteps.Controls.Add(Me.pnlPrintLabels)
        Me.pnlWizardSteps.Dock = CType(ResourceReader.ReadInt32(3048), System.Windows.Forms.DockStyle)
        Me.pnlWizardSteps.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3052), ResourceReader.ReadInt32(3056))
        Me.pnlWizardSteps.Name = StringResourceReader.ReadString(24110)
        Me.pnlWizardSteps.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3060), ResourceReader.ReadInt32(3064))
        Me.pnlWizardSteps.TabIndex = ResourceReader.ReadInt32(3068)
        '
        'pnlPrintLabels
        '
        Me.pnlPrintLabels.Controls.Add(Me.pnlSAPStatus)
        Me.pnlPrintLabels.Controls.Add(Me.lblPrinterQueueCount)
        Me.pnlPrintLabels.Controls.Add(Me.lblPrinterMediaState)
        Me.pnlPrintLabels.Controls.Add(Me.lblPrinterRibbonState)
        Me.pnlPrintLabels.Controls.Add(Me.lblPrinterPauseState)
        Me.pnlPrintLabels.Controls.Add(Me.lblPrintLabels)
        Me.pnlPrintLabels.Controls.Add(Me.lblPrintingProductLabels)
        Me.pnlPrintLabels.Controls.Add(Me.pgbProductLabels)
        Me.pnlPrintLabels.Controls.Add(Me.lblPrintingPalletLabels)
        Me.pnlPrintLabels.Controls.Add(Me.pgbPalletLabels)
        Me.pnlPrintLabels.Controls.Add(Me.btnStart)
        Me.pnlPrintLabels.Controls.Add(Me.btnPause)
        Me.pnlPrintLabels.Controls.Add(Me.btnCancelPrinting)
        Me.pnlPrintLabels.Dock = CType(ResourceReader.ReadInt32(3072), System.Windows.Forms.DockStyle)
        Me.pnlPrintLabels.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3076), ResourceReader.ReadInt32(3080))
        Me.pnlPrintLabels.Name = StringResourceReader.ReadString(24139)
        Me.pnlPrintLabels.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3084), ResourceReader.ReadInt32(3088))
        Me.pnlPrintLabels.TabIndex = ResourceReader.ReadInt32(3092)
        '
        'pnlSAPStatus
        '
        Me.pnlSAPStatus.Controls.Add(Me.lblSAPStatus)
        Me.pnlSAPStatus.Controls.Add(Me.txtSAPLastReply)
        Me.pnlSAPStatus.Controls.Add(Me.lblSAPTx)
        Me.pnlSAPStatus.Controls.Add(Me.lblSAPRx)
        Me.pnlSAPStatus.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3096), ResourceReader.ReadInt32(3100))
        Me.pnlSAPStatus.Name = StringResourceReader.ReadString(24168)
        Me.pnlSAPStatus.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3104), ResourceReader.ReadInt32(3108))
        Me.pnlSAPStatus.TabIndex = ResourceReader.ReadInt32(3112)
        Me.pnlSAPStatus.Visible = ResourceReader.ReadInt32(3116) <> 0
        '
        'lblSAPStatus
        '
        Me.lblSAPStatus.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3120), ResourceReader.ReadInt32(3124))
        Me.lblSAPStatus.Name = StringResourceReader.ReadString(24193)
        Me.lblSAPStatus.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3128), ResourceReader.ReadInt32(3132))
        Me.lblSAPStatus.TabIndex = ResourceReader.ReadInt32(3136)
        Me.lblSAPStatus.Text = StringResourceReader.ReadString(24218)
        Me.lblSAPStatus.TextAlign = CType(ResourceReader.ReadInt32(3140), System.Drawing.ContentAlignment)
        '
        'txtSAPLastReply
        '
        Me.txtSAPLastReply.Anchor = CType(ResourceReader.ReadInt32(3144), System.Windows.Forms.AnchorStyles)
        Me.txtSAPLastReply.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3148), CType(ResourceReader.ReadInt32(3152), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3156), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3160)))
        Me.txtSAPLastReply.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3164), ResourceReader.ReadInt32(3168))
        Me.txtSAPLastReply.Multiline = ResourceReader.ReadInt32(3172) <> 0
        Me.txtSAPLastReply.Name = StringResourceReader.ReadString(24239)
        Me.txtSAPLastReply.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3176), ResourceReader.ReadInt32(3180))
        Me.txtSAPLastReply.TabIndex = ResourceReader.ReadInt32(3184)
        Me.txtSAPLastReply.Text = StringResourceReader.ReadString(24270)
        '
        'lblSAPTx
        '
        Me.lblSAPTx.BackColor = System.Drawing.Color.White
        Me.lblSAPTx.BorderStyle = CType(ResourceReader.ReadInt32(3188), System.Windows.Forms.BorderStyle)
        Me.lblSAPTx.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3192), ResourceReader.ReadInt32(3196))
        Me.lblSAPTx.Name = StringResourceReader.ReadString(24301)
        Me.lblSAPTx.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3200), ResourceReader.ReadInt32(3204))
        Me.lblSAPTx.TabIndex = ResourceReader.ReadInt32(3208)
        Me.lblSAPTx.Text = StringResourceReader.ReadString(24318)
        Me.lblSAPTx.TextAlign = CType(ResourceReader.ReadInt32(3212), System.Drawing.ContentAlignment)
        '
        'lblSAPRx
        '
        Me.lblSAPRx.BackColor = System.Drawing.Color.White
        Me.lblSAPRx.BorderStyle = CType(ResourceReader.ReadInt32(3216), System.Windows.Forms.BorderStyle)
        Me.lblSAPRx.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3220), ResourceReader.ReadInt32(3224))
        Me.lblSAPRx.Name = StringResourceReader.ReadString(24337)
        Me.lblSAPRx.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3228), ResourceReader.ReadInt32(3232))
        Me.lblSAPRx.TabIndex = ResourceReader.ReadInt32(3236)
        Me.lblSAPRx.Text = StringResourceReader.ReadString(24354)
        Me.lblSAPRx.TextAlign = CType(ResourceReader.ReadInt32(3240), System.Drawing.ContentAlignment)
        '
        'lblPrinterQueueCount
        '
        Me.lblPrinterQueueCount.AutoSize = ResourceReader.ReadInt32(3244) <> 0
        Me.lblPrinterQueueCount.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3248), ResourceReader.ReadInt32(3252))
        Me.lblPrinterQueueCount.Name = StringResourceReader.ReadString(24371)
        Me.lblPrinterQueueCount.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3256), ResourceReader.ReadInt32(3260))
        Me.lblPrinterQueueCount.TabIndex = ResourceReader.ReadInt32(3264)
        Me.lblPrinterQueueCount.Text = StringResourceReader.ReadString(24412)
        Me.lblPrinterQueueCount.Visible = ResourceReader.ReadInt32(3268) <> 0
        '
        'lblPrinterMediaState
        '
        Me.lblPrinterMediaState.AutoSize = ResourceReader.ReadInt32(3272) <> 0
        Me.lblPrinterMediaState.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3276), ResourceReader.ReadInt32(3280))
        Me.lblPrinterMediaState.Name = StringResourceReader.ReadString(24439)
        Me.lblPrinterMediaState.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3284), ResourceReader.ReadInt32(3288))
        Me.lblPrinterMediaState.TabIndex = ResourceReader.ReadInt32(3292)
        Me.lblPrinterMediaState.Text = StringResourceReader.ReadString(24480)
        Me.lblPrinterMediaState.Visible = ResourceReader.ReadInt32(3296) <> 0
        '
        'lblPrinterRibbonState
        '
        Me.lblPrinterRibbonState.AutoSize = ResourceReader.ReadInt32(3300) <> 0
        Me.lblPrinterRibbonState.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3304), ResourceReader.ReadInt32(3308))
        Me.lblPrinterRibbonState.Name = StringResourceReader.ReadString(24507)
        Me.lblPrinterRibbonState.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3312), ResourceReader.ReadInt32(3316))
        Me.lblPrinterRibbonState.TabIndex = ResourceReader.ReadInt32(3320)
        Me.lblPrinterRibbonState.Text = StringResourceReader.ReadString(24550)
        Me.lblPrinterRibbonState.Visible = ResourceReader.ReadInt32(3324) <> 0
        '
        'lblPrinterPauseState
        '
        Me.lblPrinterPauseState.AutoSize = ResourceReader.ReadInt32(3328) <> 0
        Me.lblPrinterPauseState.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3332), ResourceReader.ReadInt32(3336))
        Me.lblPrinterPauseState.Name = StringResourceReader.ReadString(24579)
        Me.lblPrinterPauseState.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3340), ResourceReader.ReadInt32(3344))
        Me.lblPrinterPauseState.TabIndex = ResourceReader.ReadInt32(3348)
        Me.lblPrinterPauseState.Text = StringResourceReader.ReadString(24620)
        Me.lblPrinterPauseState.Visible = ResourceReader.ReadInt32(3352) <> 0
        '
        'lblPrintLabels
        '
        Me.lblPrintLabels.AutoSize = ResourceReader.ReadInt32(3356) <> 0
        Me.lblPrintLabels.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3360), CType(ResourceReader.ReadInt32(3364), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3368), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3372)))
        Me.lblPrintLabels.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3376), ResourceReader.ReadInt32(3380))
        Me.lblPrintLabels.Name = StringResourceReader.ReadString(24647)
        Me.lblPrintLabels.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3384), ResourceReader.ReadInt32(3388))
        Me.lblPrintLabels.TabIndex = ResourceReader.ReadInt32(3392)
        Me.lblPrintLabels.Text = StringResourceReader.ReadString(24676)
        '
        'lblPrintingProductLabels
        '
        Me.lblPrintingProductLabels.AutoSize = ResourceReader.ReadInt32(3396) <> 0
        Me.lblPrintingProductLabels.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3400), ResourceReader.ReadInt32(3404))
        Me.lblPrintingProductLabels.Name = StringResourceReader.ReadString(24701)
        Me.lblPrintingProductLabels.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3408), ResourceReader.ReadInt32(3412))
        Me.lblPrintingProductLabels.TabIndex = ResourceReader.ReadInt32(3416)
        Me.lblPrintingProductLabels.Text = StringResourceReader.ReadString(24750)
        '
        'pgbProductLabels
        '
        Me.pgbProductLabels.Anchor = CType(ResourceReader.ReadInt32(3420), System.Windows.Forms.AnchorStyles)
        Me.pgbProductLabels.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3424), ResourceReader.ReadInt32(3428))
        Me.pgbProductLabels.Name = StringResourceReader.ReadString(24809)
        Me.pgbProductLabels.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3432), ResourceReader.ReadInt32(3436))
        Me.pgbProductLabels.TabIndex = ResourceReader.ReadInt32(3440)
        '
        'lblPrintingPalletLabels
        '
        Me.lblPrintingPalletLabels.AutoSize = ResourceReader.ReadInt32(3444) <> 0
        Me.lblPrintingPalletLabels.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3448), ResourceReader.ReadInt32(3452))
        Me.lblPrintingPalletLabels.Name = StringResourceReader.ReadString(24842)
        Me.lblPrintingPalletLabels.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3456), ResourceReader.ReadInt32(3460))
        Me.lblPrintingPalletLabels.TabIndex = ResourceReader.ReadInt32(3464)
        Me.lblPrintingPalletLabels.Text = StringResourceReader.ReadString(24889)
        '
        'pgbPalletLabels
        '
        Me.pgbPalletLabels.Anchor = CType(ResourceReader.ReadInt32(3468), System.Windows.Forms.AnchorStyles)
        Me.pgbPalletLabels.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3472), ResourceReader.ReadInt32(3476))
        Me.pgbPalletLabels.Name = StringResourceReader.ReadString(24946)
        Me.pgbPalletLabels.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3480), ResourceReader.ReadInt32(3484))
        Me.pgbPalletLabels.TabIndex = ResourceReader.ReadInt32(3488)
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3492), ResourceReader.ReadInt32(3496))
        Me.btnStart.Name = StringResourceReader.ReadString(24977)
        Me.btnStart.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3500), ResourceReader.ReadInt32(3504))
        Me.btnStart.TabIndex = ResourceReader.ReadInt32(3508)
        Me.btnStart.Text = StringResourceReader.ReadString(24994)
        Me.btnStart.UseVisualStyleBackColor = ResourceReader.ReadInt32(3512) <> 0
        '
        'btnPause
        '
        Me.btnPause.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3516), ResourceReader.ReadInt32(3520))
        Me.btnPause.Name = StringResourceReader.ReadString(25007)
        Me.btnPause.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3524), ResourceReader.ReadInt32(3528))
        Me.btnPause.TabIndex = ResourceReader.ReadInt32(3532)
        Me.btnPause.Text = StringResourceReader.ReadString(25024)
        Me.btnPause.UseVisualStyleBackColor = ResourceReader.ReadInt32(3536) <> 0
        '
        'btnCancelPrinting
        '
        Me.btnCancelPrinting.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3540), ResourceReader.ReadInt32(3544))
        Me.btnCancelPrinting.Name = StringResourceReader.ReadString(25037)
        Me.btnCancelPrinting.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3548), ResourceReader.ReadInt32(3552))
        Me.btnCancelPrinting.TabIndex = ResourceReader.ReadInt32(3556)
        Me.btnCancelPrinting.Text = StringResourceReader.ReadString(25072)
        Me.btnCancelPrinting.UseVisualStyleBackColor = ResourceReader.ReadInt32(3560) <> 0
        '
        'pnlSelectMode
        '
        Me.pnlSelectMode.Controls.Add(Me.lblSAPIsOffLine)
        Me.pnlSelectMode.Controls.Add(Me.lblSelectMode)
        Me.pnlSelectMode.Controls.Add(Me.radPrintLabelOnly)
        Me.pnlSelectMode.Controls.Add(Me.radPrintLabelAndUpdateSAP)
        Me.pnlSelectMode.Dock = CType(ResourceReader.ReadInt32(3564), System.Windows.Forms.DockStyle)
        Me.pnlSelectMode.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3568), ResourceReader.ReadInt32(3572))
        Me.pnlSelectMode.Name = StringResourceReader.ReadString(25087)
        Me.pnlSelectMode.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3576), ResourceReader.ReadInt32(3580))
        Me.pnlSelectMode.TabIndex = ResourceReader.ReadInt32(3584)
        '
        'lblSAPIsOffLine
        '
        Me.lblSAPIsOffLine.AutoSize = ResourceReader.ReadInt32(3588) <> 0
        Me.lblSAPIsOffLine.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3592), CType(ResourceReader.ReadInt32(3596), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3600), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3604)))
        Me.lblSAPIsOffLine.ForeColor = System.Drawing.Color.Red
        Me.lblSAPIsOffLine.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3608), ResourceReader.ReadInt32(3612))
        Me.lblSAPIsOffLine.Name = StringResourceReader.ReadString(25114)
        Me.lblSAPIsOffLine.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3616), ResourceReader.ReadInt32(3620))
        Me.lblSAPIsOffLine.TabIndex = ResourceReader.ReadInt32(3624)
        Me.lblSAPIsOffLine.Text = StringResourceReader.ReadString(25145)
        Me.lblSAPIsOffLine.Visible = ResourceReader.ReadInt32(3628) <> 0
        '
        'lblSelectMode
        '
        Me.lblSelectMode.AutoSize = ResourceReader.ReadInt32(3632) <> 0
        Me.lblSelectMode.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3636), CType(ResourceReader.ReadInt32(3640), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3644), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3648)))
        Me.lblSelectMode.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3652), ResourceReader.ReadInt32(3656))
        Me.lblSelectMode.Name = StringResourceReader.ReadString(25184)
        Me.lblSelectMode.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3660), ResourceReader.ReadInt32(3664))
        Me.lblSelectMode.TabIndex = ResourceReader.ReadInt32(3668)
        Me.lblSelectMode.Text = StringResourceReader.ReadString(25211)
        '
        'radPrintLabelOnly
        '
        Me.radPrintLabelOnly.AutoSize = ResourceReader.ReadInt32(3672) <> 0
        Me.radPrintLabelOnly.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3676), ResourceReader.ReadInt32(3680))
        Me.radPrintLabelOnly.Name = StringResourceReader.ReadString(25234)
        Me.radPrintLabelOnly.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3684), ResourceReader.ReadInt32(3688))
        Me.radPrintLabelOnly.TabIndex = ResourceReader.ReadInt32(3692)
        Me.radPrintLabelOnly.TabStop = ResourceReader.ReadInt32(3696) <> 0
        Me.radPrintLabelOnly.Text = StringResourceReader.ReadString(25269)
        Me.radPrintLabelOnly.UseVisualStyleBackColor = ResourceReader.ReadInt32(3700) <> 0
        '
        'radPrintLabelAndUpdateSAP
        '
        Me.radPrintLabelAndUpdateSAP.AutoSize = ResourceReader.ReadInt32(3704) <> 0
        Me.radPrintLabelAndUpdateSAP.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3708), ResourceReader.ReadInt32(3712))
        Me.radPrintLabelAndUpdateSAP.Name = StringResourceReader.ReadString(25304)
        Me.radPrintLabelAndUpdateSAP.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3716), ResourceReader.ReadInt32(3720))
        Me.radPrintLabelAndUpdateSAP.TabIndex = ResourceReader.ReadInt32(3724)
        Me.radPrintLabelAndUpdateSAP.TabStop = ResourceReader.ReadInt32(3728) <> 0
        Me.radPrintLabelAndUpdateSAP.Text = StringResourceReader.ReadString(25355)
        Me.radPrintLabelAndUpdateSAP.UseVisualStyleBackColor = ResourceReader.ReadInt32(3732) <> 0
        Me.radPrintLabelAndUpdateSAP.Visible = ResourceReader.ReadInt32(3736) <> 0
        '
        'pnlSelectProduct
        '
        Me.pnlSelectProduct.Controls.Add(Me.lblSelectProduct)
        Me.pnlSelectProduct.Controls.Add(Me.lblDBError)
        Me.pnlSelectProduct.Controls.Add(Me.lsvProducts)
        Me.pnlSelectProduct.Dock = CType(ResourceReader.ReadInt32(3740), System.Windows.Forms.DockStyle)
        Me.pnlSelectProduct.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3744), ResourceReader.ReadInt32(3748))
        Me.pnlSelectProduct.Name = StringResourceReader.ReadString(25410)
        Me.pnlSelectProduct.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3752), ResourceReader.ReadInt32(3756))
        Me.pnlSelectProduct.TabIndex = ResourceReader.ReadInt32(3760)
        '
        'lblSelectProduct
        '
        Me.lblSelectProduct.AutoSize = ResourceReader.ReadInt32(3764) <> 0
        Me.lblSelectProduct.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3768), CType(ResourceReader.ReadInt32(3772), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3776), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3780)))
        Me.lblSelectProduct.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3784), ResourceReader.ReadInt32(3788))
        Me.lblSelectProduct.Name = StringResourceReader.ReadString(25443)
        Me.lblSelectProduct.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3792), ResourceReader.ReadInt32(3796))
        Me.lblSelectProduct.TabIndex = ResourceReader.ReadInt32(3800)
        Me.lblSelectProduct.Text = StringResourceReader.ReadString(25476)
        '
        'lblDBError
        '
        Me.lblDBError.BackColor = System.Drawing.Color.FromArgb(ResourceReader.ReadInt32(3804), ResourceReader.ReadInt32(3808), ResourceReader.ReadInt32(3812))
        Me.lblDBError.BorderStyle = CType(ResourceReader.ReadInt32(3816), System.Windows.Forms.BorderStyle)
        Me.lblDBError.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3820), CType(ResourceReader.ReadInt32(3824), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3828), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3832)))
        Me.lblDBError.ForeColor = System.Drawing.Color.Red
        Me.lblDBError.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3836), ResourceReader.ReadInt32(3840))
        Me.lblDBError.Name = StringResourceReader.ReadString(25505)
        Me.lblDBError.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3844), ResourceReader.ReadInt32(3848))
        Me.lblDBError.TabIndex = ResourceReader.ReadInt32(3852)
        Me.lblDBError.Text = StringResourceReader.ReadString(25526)
        Me.lblDBError.TextAlign = CType(ResourceReader.ReadInt32(3856), System.Drawing.ContentAlignment)
        Me.lblDBError.Visible = ResourceReader.ReadInt32(3860) <> 0
        '
        'lsvProducts
        '
        Dim columnHeaders As System.Windows.Forms.ColumnHeader() = New System.Windows.Forms.ColumnHeader(ResourceReader.ReadInt32(3864) - 1) {}
        columnHeaders(ResourceReader.ReadInt32(3868)) = Me.colProductId
        columnHeaders(ResourceReader.ReadInt32(3872)) = Me.colDescription
        Me.lsvProducts.Columns.AddRange(columnHeaders)
        Me.lsvProducts.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3876), CType(ResourceReader.ReadInt32(3880), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3884), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3888)))
        Me.lsvProducts.FullRowSelect = ResourceReader.ReadInt32(3892) <> 0
        Me.lsvProducts.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3896), ResourceReader.ReadInt32(3900))
        Me.lsvProducts.MultiSelect = ResourceReader.ReadInt32(3904) <> 0
        Me.lsvProducts.Name = StringResourceReader.ReadString(25651)
        Me.lsvProducts.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3908), ResourceReader.ReadInt32(3912))
        Me.lsvProducts.TabIndex = ResourceReader.ReadInt32(3916)
        Me.lsvProducts.UseCompatibleStateImageBehavior = ResourceReader.ReadInt32(3920) <> 0
        Me.lsvProducts.View = CType(ResourceReader.ReadInt32(3924), System.Windows.Forms.View)
        '
        'colProductId
        '
        Me.colProductId.Text = StringResourceReader.ReadString(25674)
        Me.colProductId.Width = ResourceReader.ReadInt32(3928)
        '
        'colDescription
        '
        Me.colDescription.Text = StringResourceReader.ReadString(9578)
        Me.colDescription.Width = ResourceReader.ReadInt32(3932)
        '
        'pnlEnterQuantities
        '
        Me.pnlEnterQuantities.Controls.Add(Me.lblEnterLabelQuantities)
        Me.pnlEnterQuantities.Controls.Add(Me.lblProductId)
        Me.pnlEnterQuantities.Controls.Add(Me.lblProductDescription)
        Me.pnlEnterQuantities.Controls.Add(Me.lblPrintedPalletQty)
        Me.pnlEnterQuantities.Controls.Add(Me.txtPrintedPalletQty)
        Me.pnlEnterQuantities.Controls.Add(Me.lblPrintedPalletQtyChanged)
        Me.pnlEnterQuantities.Controls.Add(Me.lblProductionLineNum)
        Me.pnlEnterQuantities.Controls.Add(Me.txtProductionLineNum)
        Me.pnlEnterQuantities.Controls.Add(Me.lblProductionLineNumChanged)
        Me.pnlEnterQuantities.Controls.Add(Me.lblProductLabelQty)
        Me.pnlEnterQuantities.Controls.Add(Me.txtProductLabelQty)
        Me.pnlEnterQuantities.Controls.Add(Me.lblProductTagIdRange)
        Me.pnlEnterQuantities.Controls.Add(Me.lblPalletLabelQty)
        Me.pnlEnterQuantities.Controls.Add(Me.txtPalletLabelQty)
        Me.pnlEnterQuantities.Controls.Add(Me.lblPalletTagIdRange)
        Me.pnlEnterQuantities.Dock = CType(ResourceReader.ReadInt32(3936), System.Windows.Forms.DockStyle)
        Me.pnlEnterQuantities.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3940), ResourceReader.ReadInt32(3944))
        Me.pnlEnterQuantities.Name = StringResourceReader.ReadString(25695)
        Me.pnlEnterQuantities.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3948), ResourceReader.ReadInt32(3952))
        Me.pnlEnterQuantities.TabIndex = ResourceReader.ReadInt32(3956)
        '
        'lblEnterLabelQuantities
        '
        Me.lblEnterLabelQuantities.AutoSize = ResourceReader.ReadInt32(3960) <> 0
        Me.lblEnterLabelQuantities.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3964), CType(ResourceReader.ReadInt32(3968), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3972), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3976)))
        Me.lblEnterLabelQuantities.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3980), ResourceReader.ReadInt32(3984))
        Me.lblEnterLabelQuantities.Name = StringResourceReader.ReadString(25732)
        Me.lblEnterLabelQuantities.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3988), ResourceReader.ReadInt32(3992))
        Me.lblEnterLabelQuantities.TabIndex = ResourceReader.ReadInt32(3996)
        Me.lblEnterLabelQuantities.Text = StringResourceReader.ReadString(25779)
        '
        'lblProductId
        '
        Me.lblProductId.AutoSize = ResourceReader.ReadInt32(4000) <> 0
        Me.lblProductId.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(4004), CType(ResourceReader.ReadInt32(4008), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(4012), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(4016)))
        Me.lblProductId.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4020), ResourceReader.ReadInt32(4024))
        Me.lblProductId.Name = StringResourceReader.ReadString(25822)
        Me.lblProductId.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4028), ResourceReader.ReadInt32(4032))
        Me.lblProductId.TabIndex = ResourceReader.ReadInt32(4036)
        Me.lblProductId.Text = StringResourceReader.ReadString(25847)
        '
        'lblProductDescription
        '
        Me.lblProductDescription.AutoSize = ResourceReader.ReadInt32(4040) <> 0
        Me.lblProductDescription.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(4044), CType(ResourceReader.ReadInt32(4048), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(4052), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(4056)))
        Me.lblProductDescription.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4060), ResourceReader.ReadInt32(4064))
        Me.lblProductDescription.Name = StringResourceReader.ReadString(25872)
        Me.lblProductDescription.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4068), ResourceReader.ReadInt32(4072))
        Me.lblProductDescription.TabIndex = ResourceReader.ReadInt32(4076)
        Me.lblProductDescription.Text = StringResourceReader.ReadString(25915)
        '
        'lblPrintedPalletQty
        '
        Me.lblPrintedPalletQty.AutoSize = ResourceReader.ReadInt32(4080) <> 0
        Me.lblPrintedPalletQty.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4084), ResourceReader.ReadInt32(4088))
        Me.lblPrintedPalletQty.Name = StringResourceReader.ReadString(25958)
        Me.lblPrintedPalletQty.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4092), ResourceReader.ReadInt32(4096))
        Me.lblPrintedPalletQty.TabIndex = ResourceReader.ReadInt32(4100)
        Me.lblPrintedPalletQty.Text = StringResourceReader.ReadString(25997)
        '
        'txtPrintedPalletQty
        '
        Me.txtPrintedPalletQty.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4104), ResourceReader.ReadInt32(4108))
        Me.txtPrintedPalletQty.MaxLength = ResourceReader.ReadInt32(4112)
        Me.txtPrintedPalletQty.Name = StringResourceReader.ReadString(26036)
        Me.txtPrintedPalletQty.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4116), ResourceReader.ReadInt32(4120))
        Me.txtPrintedPalletQty.TabIndex = ResourceReader.ReadInt32(4124)
        '
        'lblPrintedPalletQtyChanged
        '
        Me.lblPrintedPalletQtyChanged.AutoSize = ResourceReader.ReadInt32(4128) <> 0
        Me.lblPrintedPalletQtyChanged.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(4132), CType(ResourceReader.ReadInt32(4136), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(4140), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(4144)))
        Me.lblPrintedPalletQtyChanged.ForeColor = System.Drawing.Color.Red
        Me.lblPrintedPalletQtyChanged.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4148), ResourceReader.ReadInt32(4152))
        Me.lblPrintedPalletQtyChanged.Name = StringResourceReader.ReadString(26075)
        Me.lblPrintedPalletQtyChanged.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4156), ResourceReader.ReadInt32(4160))
        Me.lblPrintedPalletQtyChanged.TabIndex = ResourceReader.ReadInt32(4164)
        Me.lblPrintedPalletQtyChanged.Text = StringResourceReader.ReadString(26128)
        Me.lblPrintedPalletQtyChanged.Visible = ResourceReader.ReadInt32(4168) <> 0
        '
        'lblProductionLineNum
        '
        Me.lblProductionLineNum.AutoSize = ResourceReader.ReadInt32(4172) <> 0
        Me.lblProductionLineNum.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4176), ResourceReader.ReadInt32(4180))
        Me.lblProductionLineNum.Name = StringResourceReader.ReadString(26143)
        Me.lblProductionLineNum.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4184), ResourceReader.ReadInt32(4188))
        Me.lblProductionLineNum.TabIndex = ResourceReader.ReadInt32(4192)
        Me.lblProductionLineNum.Text = StringResourceReader.ReadString(26184)
        '
        'txtProductionLineNum
        '
        Me.txtProductionLineNum.Enabled = ResourceReader.ReadInt32(4196) <> 0
        Me.txtProductionLineNum.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4200), ResourceReader.ReadInt32(4204))
        Me.txtProductionLineNum.MaxLength = ResourceReader.ReadInt32(4208)
        Me.txtProductionLineNum.Name = StringResourceReader.ReadString(26221)
        Me.txtProductionLineNum.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4212), ResourceReader.ReadInt32(4216))
        Me.txtProductionLineNum.TabIndex = ResourceReader.ReadInt32(4220)
        '
        'lblProductionLineNumChanged
        '
        Me.lblProductionLineNumChanged.AutoSize = ResourceReader.ReadInt32(4224) <> 0
        Me.lblProductionLineNumChanged.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(4228), CType(ResourceReader.ReadInt32(4232), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(4236), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(4240)))
        Me.lblProductionLineNumChanged.ForeColor = System.Drawing.Color.Red
        Me.lblProductionLineNumChanged.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4244), ResourceReader.ReadInt32(4248))
        Me.lblProductionLineNumChanged.Name = StringResourceReader.ReadString(26262)
        Me.lblProductionLineNumChanged.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4252), ResourceReader.ReadInt32(4256))
        Me.lblProductionLineNumChanged.TabIndex = ResourceReader.ReadInt32(4260)
        Me.lblProductionLineNumChanged.Text = StringResourceReader.ReadString(26128)
        Me.lblProductionLineNumChanged.Visible = ResourceReader.ReadInt32(4264) <> 0
        '
        'lblProductLabelQty
        '
        Me.lblProductLabelQty.AutoSize = ResourceReader.ReadInt32(4268) <> 0
        Me.lblProductLabelQty.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4272), ResourceReader.ReadInt32(4276))
        Me.lblProductLabelQty.Name = StringResourceReader.ReadString(26317)
        Me.lblProductLabelQty.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4280), ResourceReader.ReadInt32(4284))
        Me.lblProductLabelQty.TabIndex = ResourceReader.ReadInt32(4288)
        Me.lblProductLabelQty.Text = StringResourceReader.ReadString(26354)
        '
        'txtProductLabelQty
        '
        Me.txtProductLabelQty.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4292), ResourceReader.ReadInt32(4296))
        Me.txtProductLabelQty.MaxLength = ResourceReader.ReadInt32(4300)
        Me.txtProductLabelQty.Name = StringResourceReader.ReadString(26391)
        Me.txtProductLabelQty.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4304), ResourceReader.ReadInt32(4308))
        Me.txtProductLabelQty.TabIndex = ResourceReader.ReadInt32(4312)
        '
        'lblProductTagIdRange
        '
        Me.lblProductTagIdRange.AutoSize = ResourceReader.ReadInt32(4316) <> 0
        Me.lblProductTagIdRange.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4320), ResourceReader.ReadInt32(4324))
        Me.lblProductTagIdRange.Name = StringResourceReader.ReadString(26428)
        Me.lblProductTagIdRange.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4328), ResourceReader.ReadInt32(4332))
        Me.lblProductTagIdRange.TabIndex = ResourceReader.ReadInt32(4336)
        Me.lblProductTagIdRange.Text = StringResourceReader.ReadString(26469)
        '
        'lblPalletLabelQty
        '
        Me.lblPalletLabelQty.AutoSize = ResourceReader.ReadInt32(4340) <> 0
        Me.lblPalletLabelQty.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4344), ResourceReader.ReadInt32(4348))
        Me.lblPalletLabelQty.Name = StringResourceReader.ReadString(26546)
        Me.lblPalletLabelQty.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4352), ResourceReader.ReadInt32(4356))
        Me.lblPalletLabelQty.TabIndex = ResourceReader.ReadInt32(4360)
        Me.lblPalletLabelQty.Text = StringResourceReader.ReadString(26581)
        '
        'txtPalletLabelQty
        '
        Me.txtPalletLabelQty.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4364), ResourceReader.ReadInt32(4368))
        Me.txtPalletLabelQty.MaxLength = ResourceReader.ReadInt32(4372)
        Me.txtPalletLabelQty.Name = StringResourceReader.ReadString(26616)
        Me.txtPalletLabelQty.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4376), ResourceReader.ReadInt32(4380))
        Me.txtPalletLabelQty.TabIndex = ResourceReader.ReadInt32(4384)
        '
        'lblPalletTagIdRange
        '
        Me.lblPalletTagIdRange.AutoSize = ResourceReader.ReadInt32(4388) <> 0
        Me.lblPalletTagIdRange.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4392), ResourceReader.ReadInt32(4396))
        Me.lblPalletTagIdRange.Name = StringResourceReader.ReadString(26651)
        Me.lblPalletTagIdRange.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4400), ResourceReader.ReadInt32(4404))
        Me.lblPalletTagIdRange.TabIndex = ResourceReader.ReadInt32(4408)
        Me.lblPalletTagIdRange.Text = StringResourceReader.ReadString(26690)
        '
        'pnlNavigation
        '
        Me.pnlNavigation.Controls.Add(Me.lblNavigatorSeparator)
        Me.pnlNavigation.Controls.Add(Me.btnOptions)
        Me.pnlNavigation.Controls.Add(Me.btnBack)
        Me.pnlNavigation.Controls.Add(Me.btnNext)
        Me.pnlNavigation.Controls.Add(Me.btnCancel)
        Me.pnlNavigation.Controls.Add(Me.btnStartOver)
        Me.pnlNavigation.Controls.Add(Me.btnClose)
        Me.pnlNavigation.Dock = CType(ResourceReader.ReadInt32(4412), System.Windows.Forms.DockStyle)
        Me.pnlNavigation.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4416), ResourceReader.ReadInt32(4420))
        Me.pnlNavigation.Name = StringResourceReader.ReadString(26767)
        Me.pnlNavigation.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4424), ResourceReader.ReadInt32(4428))
        Me.pnlNavigation.TabIndex = ResourceReader.ReadInt32(4432)
        '
        'lblNavigatorSeparator
        '
        Me.lblNavigatorSeparator.Anchor = CType(ResourceReader.ReadInt32(4436), System.Windows.Forms.AnchorStyles)
        Me.lblNavigatorSeparator.BorderStyle = CType(ResourceReader.ReadInt32(4440), System.Windows.Forms.BorderStyle)
        Me.lblNavigatorSeparator.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4444), ResourceReader.ReadInt32(4448))
        Me.lblNavigatorSeparator.Name = StringResourceReader.ReadString(26794)
        Me.lblNavigatorSeparator.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4452), ResourceReader.ReadInt32(4456))
        Me.lblNavigatorSeparator.TabIndex = ResourceReader.ReadInt32(4460)
        '
        'btnOptions
        '
        Me.btnOptions.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4464), ResourceReader.ReadInt32(4468))
        Me.btnOptions.Name = StringResourceReader.ReadString(26837)
        Me.btnOptions.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4472), ResourceReader.ReadInt32(4476))
        Me.btnOptions.TabIndex = ResourceReader.ReadInt32(4480)
        Me.btnOptions.Text = StringResourceReader.ReadString(26858)
        Me.btnOptions.UseVisualStyleBackColor = ResourceReader.ReadInt32(4484) <> 0
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType(ResourceReader.ReadInt32(4488), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4492), ResourceReader.ReadInt32(4496))
        Me.btnBack.Name = StringResourceReader.ReadString(26875)
        Me.btnBack.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4500), ResourceReader.ReadInt32(4504))
        Me.btnBack.TabIndex = ResourceReader.ReadInt32(4508)
        Me.btnBack.Text = StringResourceReader.ReadString(26890)
        Me.btnBack.UseVisualStyleBackColor = ResourceReader.ReadInt32(4512) <> 0
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType(ResourceReader.ReadInt32(4516), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4520), ResourceReader.ReadInt32(4524))
        Me.btnNext.Name = StringResourceReader.ReadString(26905)
        Me.btnNext.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4528), ResourceReader.ReadInt32(4532))
        Me.btnNext.TabIndex = ResourceReader.ReadInt32(4536)
        Me.btnNext.Text = StringResourceReader.ReadString(26920)
        Me.btnNext.UseVisualStyleBackColor = ResourceReader.ReadInt32(4540) <> 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType(ResourceReader.ReadInt32(4544), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4548), ResourceReader.ReadInt32(4552))
        Me.btnCancel.Name = StringResourceReader.ReadString(26935)
        Me.btnCancel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4556), ResourceReader.ReadInt32(4560))
        Me.btnCancel.TabIndex = ResourceReader.ReadInt32(4564)
        Me.btnCancel.Text = StringResourceReader.ReadString(25072)
        Me.btnCancel.UseVisualStyleBackColor = ResourceReader.ReadInt32(4568) <> 0
        '
        'btnStartOver
        '
        Me.btnStartOver.Anchor = CType(ResourceReader.ReadInt32(4572), System.Windows.Forms.AnchorStyles)
        Me.btnStartOver.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4576), ResourceReader.ReadInt32(4580))
        Me.btnStartOver.Name = StringResourceReader.ReadString(26954)
        Me.btnStartOver.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4584), ResourceReader.ReadInt32(4588))
        Me.btnStartOver.TabIndex = ResourceReader.ReadInt32(4592)
        Me.btnStartOver.Text = StringResourceReader.ReadString(26979)
        Me.btnStartOver.UseVisualStyleBackColor = ResourceReader.ReadInt32(4596) <> 0
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType(ResourceReader.ReadInt32(4600), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4604), ResourceReader.ReadInt32(4608))
        Me.btnClose.Name = StringResourceReader.ReadString(27008)
        Me.btnClose.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4612), ResourceReader.ReadInt32(4616))
        Me.btnClose.TabIndex = ResourceReader.ReadInt32(4620)
        Me.btnClose.Text = StringResourceReader.ReadString(27025)
        Me.btnClose.UseVisualStyleBackColor = ResourceReader.ReadInt32(4624) <> 0
        '
        'tmrCheckDB
        '
        Me.tmrCheckDB.Interval = ResourceReader.ReadInt32(4628)
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(ResourceReader.ReadSingle(4632), ResourceReader.ReadSingle(4636))
        Me.AutoScaleMode = CType(ResourceReader.ReadInt32(4640), System.Windows.Forms.AutoScaleMode)
        Me.ClientSize = New System.Drawing.Size(ResourceReader.ReadInt32(4644), ResourceReader.ReadInt32(4648))
        Me.Controls.Add(Me.tlpWizard)
        Me.Icon = CType(resources.GetObject(StringResourceReader.ReadString(27038)), System.Drawing.Icon)
        Me.MaximizeBox = ResourceReader.ReadInt32(4652) <> 0
        Me.MinimizeBox = ResourceReader.ReadInt32(4656) <> 0
        Me.Name = StringResourceReader.ReadString(27059)
        Me.Text = StringResourceReader.ReadString(24069)
        Me.tlpWizard.ResumeLayout(ResourceReader.ReadInt32(4660) <> 0)
        Me.pnlHeader.ResumeLayout(ResourceReader.ReadInt32(4664) <> 0)
        Me.pnlHeader.PerformLayout()
        Me.pnlWizardSteps.ResumeLayout(ResourceReader.ReadInt32(4668) <> 0)
        Me.pnlPrintLabels.ResumeLayout(ResourceReader.ReadInt32(4672) <> 0)
        Me.pnlPrintLabels.PerformLayout()
        Me.pnlSAPStatus.ResumeLayout(ResourceReader.ReadInt32(4676) <> 0)
        Me.pnlSAPStatus.PerformLayout()
        Me.pnlSelectMode.ResumeLayout(ResourceReader.ReadInt32(4680) <> 0)
        Me.pnlSelectMode.PerformLayout()
        Me.pnlSelectProduct.ResumeLayout(ResourceReader.ReadInt32(4684) <> 0)
        Me.pnlSelectProduct.PerformLayout()
        Me.pnlEnterQuantities.ResumeLayout(ResourceReader.ReadInt32(4688) <> 0)
        Me.pnlEnterQuantities.PerformLayout()
        Me.pnlNavigation.ResumeLayout(ResourceReader.ReadInt32(4692) <> 0)
        Me.ResumeLayout(ResourceReader.ReadInt32(4696) <> 0)
    End Sub
End Class
