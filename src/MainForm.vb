' Declares the controls and the state of a wizard-style form that steps through choosing a print
' mode, a product and label quantities, then prints product and pallet labels while showing
' printer and SAP status. The constructor builds the controls and then routes every user, timer
' and background-worker event to a handler method of this class. Printing runs on bgwPrintLabels:
' PrintLabelsWork does the work, ReportPrintProgress updates progress and FinishPrintWork ends the
' run. The wizard step, print mode, quantity limits, counts and print state live in fields that
' these handlers share.
Imports App.Holders
Imports DataTypes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	'Required by the Windows Form Designer
	Private _components As System.ComponentModel.IContainer

	''' <summary>
	''' Controls are declared WithEvents so InitializeComponent can assign them, but their events
	''' are attached with AddHandler in the constructor rather than with Handles clauses.
	''' </summary>
	Friend WithEvents tlpWizard As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents pnlHeader As System.Windows.Forms.Panel
	Friend WithEvents lblHeader As System.Windows.Forms.Label
	Friend WithEvents pnlNavigation As System.Windows.Forms.Panel
	Friend WithEvents btnOptions As System.Windows.Forms.Button
	Friend WithEvents lblNavigatorSeparator As System.Windows.Forms.Label
	Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents pnlWizardSteps As System.Windows.Forms.Panel
    Friend WithEvents pnlSelectProduct As System.Windows.Forms.Panel
    Friend WithEvents lblSelectProduct As System.Windows.Forms.Label
    Friend WithEvents pnlEnterQuantities As System.Windows.Forms.Panel
    Friend WithEvents lblEnterLabelQuantities As System.Windows.Forms.Label
    Friend WithEvents lblProductLabelQty As System.Windows.Forms.Label
    Friend WithEvents lblPalletLabelQty As System.Windows.Forms.Label
    Friend WithEvents lblProductTagIdRange As System.Windows.Forms.Label
    Friend WithEvents lblPalletTagIdRange As System.Windows.Forms.Label
    ''' <summary>
    ''' Each Tick of this timer runs HandleRefreshTick.
    ''' </summary>
    Friend WithEvents tmrCheckDB As System.Windows.Forms.Timer
    Friend WithEvents lblDBError As System.Windows.Forms.Label
    Friend WithEvents lblProductId As System.Windows.Forms.Label
    Friend WithEvents lblProductDescription As System.Windows.Forms.Label
    Friend WithEvents pnlPrintLabels As System.Windows.Forms.Panel
    Friend WithEvents lblPrintingProductLabels As System.Windows.Forms.Label
    Friend WithEvents pgbProductLabels As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPrintingPalletLabels As System.Windows.Forms.Label
    Friend WithEvents pgbPalletLabels As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPrintLabels As System.Windows.Forms.Label
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents btnCancelPrinting As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    ''' <summary>
    ''' Its DoWork, ProgressChanged and RunWorkerCompleted events go to PrintLabelsWork,
    ''' ReportPrintProgress and FinishPrintWork.
    ''' </summary>
    Friend WithEvents bgwPrintLabels As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnStartOver As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtProductLabelQty As System.Windows.Forms.TextBox
    Friend WithEvents txtPalletLabelQty As System.Windows.Forms.TextBox
    Friend WithEvents lblPrinterQueueCount As System.Windows.Forms.Label
    Friend WithEvents lblPrinterMediaState As System.Windows.Forms.Label
    Friend WithEvents lblPrinterRibbonState As System.Windows.Forms.Label
    Friend WithEvents lblPrinterPauseState As System.Windows.Forms.Label
    Friend WithEvents txtProductionLineNum As System.Windows.Forms.TextBox
    Friend WithEvents lblProductionLineNum As System.Windows.Forms.Label
    Friend WithEvents lblProductionLineNumChanged As System.Windows.Forms.Label
    Friend WithEvents lsvProducts As System.Windows.Forms.ListView
    Friend WithEvents colProductId As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblPrintedPalletQty As System.Windows.Forms.Label
    Friend WithEvents txtPrintedPalletQty As System.Windows.Forms.TextBox
    Friend WithEvents lblPrintedPalletQtyChanged As System.Windows.Forms.Label
    Friend WithEvents pnlSelectMode As System.Windows.Forms.Panel
    Friend WithEvents lblSelectMode As System.Windows.Forms.Label
    Friend WithEvents radPrintLabelOnly As System.Windows.Forms.RadioButton
    Friend WithEvents radPrintLabelAndUpdateSAP As System.Windows.Forms.RadioButton
    Friend WithEvents lblSAPIsOffLine As System.Windows.Forms.Label
    Friend WithEvents pnlSAPStatus As System.Windows.Forms.Panel
    Friend WithEvents lblSAPStatus As System.Windows.Forms.Label
    Friend WithEvents txtSAPLastReply As System.Windows.Forms.TextBox
    Friend WithEvents lblSAPTx As System.Windows.Forms.Label
    Friend WithEvents lblSAPRx As System.Windows.Forms.Label

#End Region

    ''' <summary>
    ''' Neither this field nor _printerControl is set at declaration or in the constructor, so each
    ''' stays Nothing until another method of the form assigns it.
    ''' </summary>
    Private _dbManager As DBManager
    Private _printerControl As PrinterControl

    Private _sensorId As String
    Private _readerId As String
    Private _savedProductLabelQty As String
    Private _savedPalletLabelQty As String

    ''' <summary>
    ''' The starting wizard step and print mode come from ResourceReader.ReadInt32 with a numeric
    ''' key, not from literals. CType does not check the range, so any integer read becomes a value
    ''' of the enum, even one that matches no named member.
    ''' </summary>
    Private _wizardStep As WizardStep = CType(ResourceReader.ReadInt32(5628), WizardStep)
    Private _printMode As PrintMode = CType(ResourceReader.ReadInt32(5632), PrintMode)

    ''' <summary>
    ''' The product list, the chosen product and certificate, the production status and both label
    ''' jobs all start as Nothing, so any code that reads them before they are assigned has to test
    ''' for Nothing.
    ''' </summary>
    Private _products As List(Of ProductInfo) = Nothing
    Private _selectedProduct As ProductInfo = Nothing
    Private _selectedCertificate As CertOfCompInfo = Nothing
    Private _productionStatus As ProductionStatusInfo = Nothing
    Private _productLabelJob As LabelJob = Nothing
    Private _palletLabelJob As LabelJob = Nothing
    ''' <summary>
    ''' The limits, counts and print state below also take their first values from
    ''' ResourceReader.ReadInt32. Their keys run upward in steps of 4, one per field.
    ''' </summary>
    Private _maxProductLabelQty As Integer = ResourceReader.ReadInt32(5636)
    Private _maxPalletLabelQty As Integer = ResourceReader.ReadInt32(5640)
    Private _printedPalletQty As Integer = ResourceReader.ReadInt32(5644)
    Private _productLabelQty As Integer = ResourceReader.ReadInt32(5648)
    Private _palletLabelQty As Integer = ResourceReader.ReadInt32(5652)
    Private _printState As PrintState = CType(ResourceReader.ReadInt32(5656), PrintState)
    ''' <summary>
    ''' A plain Object created once for each form, with no other data. It is the kind of instance
    ''' used as a SyncLock token.
    ''' </summary>
    Private _syncRoot As Object = New Object
    Private _productLabelsPrinted As Integer = ResourceReader.ReadInt32(5660)
    Private _palletLabelsPrinted As Integer = ResourceReader.ReadInt32(5664)
    ''' <summary>
    ''' Any nonzero value read here makes the flag True, and only 0 makes it False. The flag can
    ''' change when lblPrintLabels is double-clicked.
    ''' </summary>
    Private _showPrinterState As Boolean = ResourceReader.ReadInt32(5668) <> 0
    ''' <summary>
    ''' This field holds DateTime.MinValue until something records when printing started.
    ''' </summary>
    Private _printStartedAt As DateTime

    'native XML DateTime format string
    Public Const XMLDateTimeFormat As String = "yyyy-MM-dd\THH:mm:ss.fffzzz"

    ''' <summary>
    ''' InitializeComponent has to run before the AddHandler calls, because the control fields are
    ''' Nothing until it creates them, and attaching a handler to an event of Nothing throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New()


        'This call is required by the Windows Form Designer.
        InitializeComponent()

        AddHandler Me.Load, AddressOf HandleFormLoad
        AddHandler Me.FormClosing, AddressOf HandleFormClosing
        AddHandler tmrCheckDB.Tick, AddressOf HandleRefreshTick
        AddHandler btnNext.Click, AddressOf HandleNext
        AddHandler btnBack.Click, AddressOf HandleBack
        ' The wizard's Cancel button and the final Close button share HandleClose, so both take
        ' the same exit path.
        AddHandler btnCancel.Click, AddressOf HandleClose
        AddHandler btnClose.Click, AddressOf HandleClose
        AddHandler btnOptions.Click, AddressOf HandleOptions
        AddHandler btnStartOver.Click, AddressOf HandleStartOver
        AddHandler radPrintLabelOnly.CheckedChanged, AddressOf HandlePrintLabelOnlyChanged
        AddHandler radPrintLabelAndUpdateSAP.CheckedChanged, AddressOf HandlePrintLabelAndUpdateSAPChanged
        AddHandler lsvProducts.ItemSelectionChanged, AddressOf HandleProductSelectionChanged
        ' Each text box has a pair of handlers: TextChanged validates the input on every edit, and
        ' Leave formats the value once focus moves away.
        AddHandler txtProductionLineNum.TextChanged, AddressOf ValidateProductionLineNum
        AddHandler txtProductionLineNum.Leave, AddressOf FormatProductionLineNum
        AddHandler txtPrintedPalletQty.TextChanged, AddressOf ValidatePrintedPalletQty
        AddHandler txtPrintedPalletQty.Leave, AddressOf FormatPrintedPalletQty
        AddHandler txtProductLabelQty.TextChanged, AddressOf ValidateProductLabelQty
        AddHandler txtProductLabelQty.Leave, AddressOf FormatProductLabelQty
        AddHandler txtPalletLabelQty.TextChanged, AddressOf ValidatePalletLabelQty
        AddHandler txtPalletLabelQty.Leave, AddressOf FormatPalletLabelQty
        ' This hidden toggle on the header label is the only route shown for changing
        ' _showPrinterState.
        AddHandler lblPrintLabels.DoubleClick, AddressOf TogglePrinterStateVisibility
        AddHandler btnStart.Click, AddressOf HandleStartPrinting
        AddHandler btnPause.Click, AddressOf HandlePausePrinting
        AddHandler btnCancelPrinting.Click, AddressOf HandleCancelPrinting
        ' BackgroundWorker raises DoWork on a thread-pool thread, so PrintLabelsWork must not
        ' touch controls directly. ProgressChanged and RunWorkerCompleted are raised on the UI
        ' thread when the worker is started from it.
        AddHandler bgwPrintLabels.DoWork, AddressOf PrintLabelsWork
        AddHandler bgwPrintLabels.ProgressChanged, AddressOf ReportPrintProgress
        AddHandler bgwPrintLabels.RunWorkerCompleted, AddressOf FinishPrintWork

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form's Dispose still runs if disposing the
        ' component container throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone. _components can also be Nothing if no components were added to it.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
