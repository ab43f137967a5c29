Imports App.Holders

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MainTableLayout = New System.Windows.Forms.TableLayoutPanel
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.PreviewPanel = New System.Windows.Forms.Panel
        Me.FooterPanel = New System.Windows.Forms.Panel
        Me.SettingsPanel = New System.Windows.Forms.Panel
        Me.DescriptionLabel2 = New System.Windows.Forms.Label
        Me.ValueTextBox = New System.Windows.Forms.TextBox
        Me.UnitLabel = New System.Windows.Forms.Label
        Me.MessageLabel = New System.Windows.Forms.Label
        Me.CopiesLabel = New System.Windows.Forms.Label
        Me.WidthLabel = New System.Windows.Forms.Label
        Me.HeightLabel = New System.Windows.Forms.Label
        Me.TypeLabel = New System.Windows.Forms.Label
        Me.ErrorLabel = New System.Windows.Forms.Label
        Me.FooterLabel = New System.Windows.Forms.Label
        Me.FirstProgressBar = New System.Windows.Forms.ProgressBar
        Me.ProgressTextLabel = New System.Windows.Forms.Label
        Me.SecondProgressBar = New System.Windows.Forms.ProgressBar
        Me.PrintButton2 = New System.Windows.Forms.Button
        Me.ExportButton = New System.Windows.Forms.Button
        Me.ConnectButton = New System.Windows.Forms.Button
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.CountLabel = New System.Windows.Forms.Label
        Me.TitleLabel2 = New System.Windows.Forms.Label
        Me.RadioButtonOne = New System.Windows.Forms.RadioButton
        Me.RadioButtonTwo = New System.Windows.Forms.RadioButton
        Me.ButtonPanel = New System.Windows.Forms.Panel
        Me.CountLabel2 = New System.Windows.Forms.Label
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.ProductListView = New System.Windows.Forms.ListView
        Me.FirstColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.SecondColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.ListPanel = New System.Windows.Forms.Panel
        Me.SerialLabel = New System.Windows.Forms.Label
        Me.ProductIdLabel = New System.Windows.Forms.Label
        Me.DescriptionLabel3 = New System.Windows.Forms.Label
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.InputTextBox = New System.Windows.Forms.TextBox
        Me.InfoLabel = New System.Windows.Forms.Label
        Me.EpcLabel = New System.Windows.Forms.Label
        Me.EpcTextBox = New System.Windows.Forms.TextBox
        Me.TagCountLabel = New System.Windows.Forms.Label
        Me.LocationLabel = New System.Windows.Forms.Label
        Me.FirstQuantityTextBox = New System.Windows.Forms.TextBox
        Me.FirstCountLabel = New System.Windows.Forms.Label
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.LocationTextBox = New System.Windows.Forms.TextBox
        Me.DateLabel = New System.Windows.Forms.Label
        Me.InputPanel = New System.Windows.Forms.Panel
        Me.PrefixLabel = New System.Windows.Forms.Label
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.PrintButton = New System.Windows.Forms.Button
        Me.ResetButton = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.PreviewButton = New System.Windows.Forms.Button
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.LabelWorker = New System.ComponentModel.BackgroundWorker
        Me.MainTableLayout.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.PreviewPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.SettingsPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.InputPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainTableLayout
        '
        Me.MainTableLayout.ColumnCount = ResourceReader.ReadInt32(2884)
        Me.MainTableLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceReader.ReadInt32(2888), System.Windows.Forms.SizeType), ResourceReader.ReadSingle(2892)))
        Me.MainTableLayout.Controls.Add(Me.HeaderPanel, ResourceReader.ReadInt32(2896), ResourceReader.ReadInt32(2900))
        Me.MainTableLayout.Controls.Add(Me.PreviewPanel, ResourceReader.ReadInt32(2904), ResourceReader.ReadInt32(2908))
        Me.MainTableLayout.Controls.Add(Me.InputPanel, ResourceReader.ReadInt32(2912), ResourceReader.ReadInt32(2916))
        Me.MainTableLayout.Dock = CType(ResourceReader.ReadInt32(2920), System.Windows.Forms.DockStyle)
        Me.MainTableLayout.Location = New System.Drawing.Point(ResourceReader.ReadInt32(2924), ResourceReader.ReadInt32(2928))
        Me.MainTableLayout.Name = StringResourceReader.ReadString(24012)
        Me.MainTableLayout.RowCount = ResourceReader.ReadInt32(2932)
        Me.MainTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceReader.ReadInt32(2936), System.Windows.Forms.SizeType), ResourceReader.ReadSingle(2940)))
        Me.MainTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceReader.ReadInt32(2944), System.Windows.Forms.SizeType), ResourceReader.ReadSingle(2948)))
        Me.MainTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceReader.ReadInt32(2952), System.Windows.Forms.SizeType), ResourceReader.ReadSingle(2956)))
        Me.MainTableLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceReader.ReadInt32(2960), System.Windows.Forms.SizeType), ResourceReader.ReadSingle(2964)))
        Me.MainTableLayout.Size = New System.Drawing.Size(ResourceReader.ReadInt32(2968), ResourceReader.ReadInt32(2972))
        Me.MainTableLayout.TabIndex = ResourceReader.ReadInt32(2976)
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = InstanceHolder118.Create()
        Me.HeaderPanel.Controls.Add(Me.TitleLabel)
        Me.HeaderPanel.Dock = CType(ResourceReader.ReadInt32(2980), System.Windows.Forms.DockStyle)
        Me.HeaderPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(2984), ResourceReader.ReadInt32(2988))
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(ResourceReader.ReadInt32(2992))
        Me.HeaderPanel.Name = StringResourceReader.ReadString(24031)
        Me.HeaderPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(2996), ResourceReader.ReadInt32(3000))
        Me.HeaderPanel.TabIndex = ResourceReader.ReadInt32(3004)
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = ResourceReader.ReadInt32(3008) <> 0
        Me.TitleLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3012), CType(ResourceReader.ReadInt32(3016), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3020), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3024)))
        Me.TitleLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3028), ResourceReader.ReadInt32(3032))
        Me.TitleLabel.Name = StringResourceReader.ReadString(24050)
        Me.TitleLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3036), ResourceReader.ReadInt32(3040))
        Me.TitleLabel.TabIndex = ResourceReader.ReadInt32(3044)
        Me.TitleLabel.Text = StringResourceReader.ReadString(24069)
        '
        'PreviewPanel
        '
        Me.PreviewPanel.Controls.Add(Me.ContentPanel)
        Me.PreviewPanel.Controls.Add(Me.ButtonPanel)
        Me.PreviewPanel.Controls.Add(Me.ListPanel)
        Me.PreviewPanel.Controls.Add(Me.FooterPanel)
        Me.PreviewPanel.Dock = CType(ResourceReader.ReadInt32(3048), System.Windows.Forms.DockStyle)
        Me.PreviewPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3052), ResourceReader.ReadInt32(3056))
        Me.PreviewPanel.Name = StringResourceReader.ReadString(24110)
        Me.PreviewPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3060), ResourceReader.ReadInt32(3064))
        Me.PreviewPanel.TabIndex = ResourceReader.ReadInt32(3068)
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.SettingsPanel)
        Me.FooterPanel.Controls.Add(Me.CopiesLabel)
        Me.FooterPanel.Controls.Add(Me.WidthLabel)
        Me.FooterPanel.Controls.Add(Me.HeightLabel)
        Me.FooterPanel.Controls.Add(Me.TypeLabel)
        Me.FooterPanel.Controls.Add(Me.ErrorLabel)
        Me.FooterPanel.Controls.Add(Me.FooterLabel)
        Me.FooterPanel.Controls.Add(Me.FirstProgressBar)
        Me.FooterPanel.Controls.Add(Me.ProgressTextLabel)
        Me.FooterPanel.Controls.Add(Me.SecondProgressBar)
        Me.FooterPanel.Controls.Add(Me.PrintButton2)
        Me.FooterPanel.Controls.Add(Me.ExportButton)
        Me.FooterPanel.Controls.Add(Me.ConnectButton)
        Me.FooterPanel.Dock = CType(ResourceReader.ReadInt32(3072), System.Windows.Forms.DockStyle)
        Me.FooterPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3076), ResourceReader.ReadInt32(3080))
        Me.FooterPanel.Name = StringResourceReader.ReadString(24139)
        Me.FooterPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3084), ResourceReader.ReadInt32(3088))
        Me.FooterPanel.TabIndex = ResourceReader.ReadInt32(3092)
        '
        'SettingsPanel
        '
        Me.SettingsPanel.Controls.Add(Me.DescriptionLabel2)
        Me.SettingsPanel.Controls.Add(Me.ValueTextBox)
        Me.SettingsPanel.Controls.Add(Me.UnitLabel)
        Me.SettingsPanel.Controls.Add(Me.MessageLabel)
        Me.SettingsPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3096), ResourceReader.ReadInt32(3100))
        Me.SettingsPanel.Name = StringResourceReader.ReadString(24168)
        Me.SettingsPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3104), ResourceReader.ReadInt32(3108))
        Me.SettingsPanel.TabIndex = ResourceReader.ReadInt32(3112)
        Me.SettingsPanel.Visible = ResourceReader.ReadInt32(3116) <> 0
        '
        'DescriptionLabel2
        '
        Me.DescriptionLabel2.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3120), ResourceReader.ReadInt32(3124))
        Me.DescriptionLabel2.Name = StringResourceReader.ReadString(24193)
        Me.DescriptionLabel2.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3128), ResourceReader.ReadInt32(3132))
        Me.DescriptionLabel2.TabIndex = ResourceReader.ReadInt32(3136)
        Me.DescriptionLabel2.Text = StringResourceReader.ReadString(24218)
        Me.DescriptionLabel2.TextAlign = CType(ResourceReader.ReadInt32(3140), System.Drawing.ContentAlignment)
        '
        'ValueTextBox
        '
        Me.ValueTextBox.Anchor = CType(ResourceReader.ReadInt32(3144), System.Windows.Forms.AnchorStyles)
        Me.ValueTextBox.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3148), CType(ResourceReader.ReadInt32(3152), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3156), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3160)))
        Me.ValueTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3164), ResourceReader.ReadInt32(3168))
        Me.ValueTextBox.Multiline = ResourceReader.ReadInt32(3172) <> 0
        Me.ValueTextBox.Name = StringResourceReader.ReadString(24239)
        Me.ValueTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3176), ResourceReader.ReadInt32(3180))
        Me.ValueTextBox.TabIndex = ResourceReader.ReadInt32(3184)
        Me.ValueTextBox.Text = StringResourceReader.ReadString(24270)
        '
        'UnitLabel
        '
        Me.UnitLabel.BackColor = Holder129.Create()
        Me.UnitLabel.BorderStyle = CType(ResourceReader.ReadInt32(3188), System.Windows.Forms.BorderStyle)
        Me.UnitLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3192), ResourceReader.ReadInt32(3196))
        Me.UnitLabel.Name = StringResourceReader.ReadString(24301)
        Me.UnitLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3200), ResourceReader.ReadInt32(3204))
        Me.UnitLabel.TabIndex = ResourceReader.ReadInt32(3208)
        Me.UnitLabel.Text = StringResourceReader.ReadString(24318)
        Me.UnitLabel.TextAlign = CType(ResourceReader.ReadInt32(3212), System.Drawing.ContentAlignment)
        '
        'MessageLabel
        '
        Me.MessageLabel.BackColor = Holder129.Create()
        Me.MessageLabel.BorderStyle = CType(ResourceReader.ReadInt32(3216), System.Windows.Forms.BorderStyle)
        Me.MessageLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3220), ResourceReader.ReadInt32(3224))
        Me.MessageLabel.Name = StringResourceReader.ReadString(24337)
        Me.MessageLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3228), ResourceReader.ReadInt32(3232))
        Me.MessageLabel.TabIndex = ResourceReader.ReadInt32(3236)
        Me.MessageLabel.Text = StringResourceReader.ReadString(24354)
        Me.MessageLabel.TextAlign = CType(ResourceReader.ReadInt32(3240), System.Drawing.ContentAlignment)
        '
        'CopiesLabel
        '
        Me.CopiesLabel.AutoSize = ResourceReader.ReadInt32(3244) <> 0
        Me.CopiesLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3248), ResourceReader.ReadInt32(3252))
        Me.CopiesLabel.Name = StringResourceReader.ReadString(24371)
        Me.CopiesLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3256), ResourceReader.ReadInt32(3260))
        Me.CopiesLabel.TabIndex = ResourceReader.ReadInt32(3264)
        Me.CopiesLabel.Text = StringResourceReader.ReadString(24412)
        Me.CopiesLabel.Visible = ResourceReader.ReadInt32(3268) <> 0
        '
        'WidthLabel
        '
        Me.WidthLabel.AutoSize = ResourceReader.ReadInt32(3272) <> 0
        Me.WidthLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3276), ResourceReader.ReadInt32(3280))
        Me.WidthLabel.Name = StringResourceReader.ReadString(24439)
        Me.WidthLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3284), ResourceReader.ReadInt32(3288))
        Me.WidthLabel.TabIndex = ResourceReader.ReadInt32(3292)
        Me.WidthLabel.Text = StringResourceReader.ReadString(24480)
        Me.WidthLabel.Visible = ResourceReader.ReadInt32(3296) <> 0
        '
        'HeightLabel
        '
        Me.HeightLabel.AutoSize = ResourceReader.ReadInt32(3300) <> 0
        Me.HeightLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3304), ResourceReader.ReadInt32(3308))
        Me.HeightLabel.Name = StringResourceReader.ReadString(24507)
        Me.HeightLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3312), ResourceReader.ReadInt32(3316))
        Me.HeightLabel.TabIndex = ResourceReader.ReadInt32(3320)
        Me.HeightLabel.Text = StringResourceReader.ReadString(24550)
        Me.HeightLabel.Visible = ResourceReader.ReadInt32(3324) <> 0
        '
        'TypeLabel
        '
        Me.TypeLabel.AutoSize = ResourceReader.ReadInt32(3328) <> 0
        Me.TypeLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3332), ResourceReader.ReadInt32(3336))
        Me.TypeLabel.Name = StringResourceReader.ReadString(24579)
        Me.TypeLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3340), ResourceReader.ReadInt32(3344))
        Me.TypeLabel.TabIndex = ResourceReader.ReadInt32(3348)
        Me.TypeLabel.Text = StringResourceReader.ReadString(24620)
        Me.TypeLabel.Visible = ResourceReader.ReadInt32(3352) <> 0
        '
        'ErrorLabel
        '
        Me.ErrorLabel.AutoSize = ResourceReader.ReadInt32(3356) <> 0
        Me.ErrorLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3360), CType(ResourceReader.ReadInt32(3364), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3368), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3372)))
        Me.ErrorLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3376), ResourceReader.ReadInt32(3380))
        Me.ErrorLabel.Name = StringResourceReader.ReadString(24647)
        Me.ErrorLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3384), ResourceReader.ReadInt32(3388))
        Me.ErrorLabel.TabIndex = ResourceReader.ReadInt32(3392)
        Me.ErrorLabel.Text = StringResourceReader.ReadString(24676)
        '
        'FooterLabel
        '
        Me.FooterLabel.AutoSize = ResourceReader.ReadInt32(3396) <> 0
        Me.FooterLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3400), ResourceReader.ReadInt32(3404))
        Me.FooterLabel.Name = StringResourceReader.ReadString(24701)
        Me.FooterLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3408), ResourceReader.ReadInt32(3412))
        Me.FooterLabel.TabIndex = ResourceReader.ReadInt32(3416)
        Me.FooterLabel.Text = StringResourceReader.ReadString(24750)
        '
        'FirstProgressBar
        '
        Me.FirstProgressBar.Anchor = CType(ResourceReader.ReadInt32(3420), System.Windows.Forms.AnchorStyles)
        Me.FirstProgressBar.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3424), ResourceReader.ReadInt32(3428))
        Me.FirstProgressBar.Name = StringResourceReader.ReadString(24809)
        Me.FirstProgressBar.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3432), ResourceReader.ReadInt32(3436))
        Me.FirstProgressBar.TabIndex = ResourceReader.ReadInt32(3440)
        '
        'ProgressTextLabel
        '
        Me.ProgressTextLabel.AutoSize = ResourceReader.ReadInt32(3444) <> 0
        Me.ProgressTextLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3448), ResourceReader.ReadInt32(3452))
        Me.ProgressTextLabel.Name = StringResourceReader.ReadString(24842)
        Me.ProgressTextLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3456), ResourceReader.ReadInt32(3460))
        Me.ProgressTextLabel.TabIndex = ResourceReader.ReadInt32(3464)
        Me.ProgressTextLabel.Text = StringResourceReader.ReadString(24889)
        '
        'SecondProgressBar
        '
        Me.SecondProgressBar.Anchor = CType(ResourceReader.ReadInt32(3468), System.Windows.Forms.AnchorStyles)
        Me.SecondProgressBar.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3472), ResourceReader.ReadInt32(3476))
        Me.SecondProgressBar.Name = StringResourceReader.ReadString(24946)
        Me.SecondProgressBar.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3480), ResourceReader.ReadInt32(3484))
        Me.SecondProgressBar.TabIndex = ResourceReader.ReadInt32(3488)
        '
        'PrintButton2
        '
        Me.PrintButton2.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3492), ResourceReader.ReadInt32(3496))
        Me.PrintButton2.Name = StringResourceReader.ReadString(24977)
        Me.PrintButton2.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3500), ResourceReader.ReadInt32(3504))
        Me.PrintButton2.TabIndex = ResourceReader.ReadInt32(3508)
        Me.PrintButton2.Text = StringResourceReader.ReadString(24994)
        Me.PrintButton2.UseVisualStyleBackColor = ResourceReader.ReadInt32(3512) <> 0
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3516), ResourceReader.ReadInt32(3520))
        Me.ExportButton.Name = StringResourceReader.ReadString(25007)
        Me.ExportButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3524), ResourceReader.ReadInt32(3528))
        Me.ExportButton.TabIndex = ResourceReader.ReadInt32(3532)
        Me.ExportButton.Text = StringResourceReader.ReadString(25024)
        Me.ExportButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(3536) <> 0
        '
        'ConnectButton
        '
        Me.ConnectButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3540), ResourceReader.ReadInt32(3544))
        Me.ConnectButton.Name = StringResourceReader.ReadString(25037)
        Me.ConnectButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3548), ResourceReader.ReadInt32(3552))
        Me.ConnectButton.TabIndex = ResourceReader.ReadInt32(3556)
        Me.ConnectButton.Text = StringResourceReader.ReadString(25072)
        Me.ConnectButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(3560) <> 0
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.CountLabel)
        Me.ContentPanel.Controls.Add(Me.TitleLabel2)
        Me.ContentPanel.Controls.Add(Me.RadioButtonOne)
        Me.ContentPanel.Controls.Add(Me.RadioButtonTwo)
        Me.ContentPanel.Dock = CType(ResourceReader.ReadInt32(3564), System.Windows.Forms.DockStyle)
        Me.ContentPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3568), ResourceReader.ReadInt32(3572))
        Me.ContentPanel.Name = StringResourceReader.ReadString(25087)
        Me.ContentPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3576), ResourceReader.ReadInt32(3580))
        Me.ContentPanel.TabIndex = ResourceReader.ReadInt32(3584)
        '
        'CountLabel
        '
        Me.CountLabel.AutoSize = ResourceReader.ReadInt32(3588) <> 0
        Me.CountLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3592), CType(ResourceReader.ReadInt32(3596), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3600), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3604)))
        Me.CountLabel.ForeColor = SingletonHolder108.Create()
        Me.CountLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3608), ResourceReader.ReadInt32(3612))
        Me.CountLabel.Name = StringResourceReader.ReadString(25114)
        Me.CountLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3616), ResourceReader.ReadInt32(3620))
        Me.CountLabel.TabIndex = ResourceReader.ReadInt32(3624)
        Me.CountLabel.Text = StringResourceReader.ReadString(25145)
        Me.CountLabel.Visible = ResourceReader.ReadInt32(3628) <> 0
        '
        'TitleLabel2
        '
        Me.TitleLabel2.AutoSize = ResourceReader.ReadInt32(3632) <> 0
        Me.TitleLabel2.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3636), CType(ResourceReader.ReadInt32(3640), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3644), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3648)))
        Me.TitleLabel2.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3652), ResourceReader.ReadInt32(3656))
        Me.TitleLabel2.Name = StringResourceReader.ReadString(25184)
        Me.TitleLabel2.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3660), ResourceReader.ReadInt32(3664))
        Me.TitleLabel2.TabIndex = ResourceReader.ReadInt32(3668)
        Me.TitleLabel2.Text = StringResourceReader.ReadString(25211)
        '
        'RadioButtonOne
        '
        Me.RadioButtonOne.AutoSize = ResourceReader.ReadInt32(3672) <> 0
        Me.RadioButtonOne.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3676), ResourceReader.ReadInt32(3680))
        Me.RadioButtonOne.Name = StringResourceReader.ReadString(25234)
        Me.RadioButtonOne.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3684), ResourceReader.ReadInt32(3688))
        Me.RadioButtonOne.TabIndex = ResourceReader.ReadInt32(3692)
        Me.RadioButtonOne.TabStop = ResourceReader.ReadInt32(3696) <> 0
        Me.RadioButtonOne.Text = StringResourceReader.ReadString(25269)
        Me.RadioButtonOne.UseVisualStyleBackColor = ResourceReader.ReadInt32(3700) <> 0
        '
        'RadioButtonTwo
        '
        Me.RadioButtonTwo.AutoSize = ResourceReader.ReadInt32(3704) <> 0
        Me.RadioButtonTwo.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3708), ResourceReader.ReadInt32(3712))
        Me.RadioButtonTwo.Name = StringResourceReader.ReadString(25304)
        Me.RadioButtonTwo.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3716), ResourceReader.ReadInt32(3720))
        Me.RadioButtonTwo.TabIndex = ResourceReader.ReadInt32(3724)
        Me.RadioButtonTwo.TabStop = ResourceReader.ReadInt32(3728) <> 0
        Me.RadioButtonTwo.Text = StringResourceReader.ReadString(25355)
        Me.RadioButtonTwo.UseVisualStyleBackColor = ResourceReader.ReadInt32(3732) <> 0
        Me.RadioButtonTwo.Visible = ResourceReader.ReadInt32(3736) <> 0
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.CountLabel2)
        Me.ButtonPanel.Controls.Add(Me.StatusLabel)
        Me.ButtonPanel.Controls.Add(Me.ProductListView)
        Me.ButtonPanel.Dock = CType(ResourceReader.ReadInt32(3740), System.Windows.Forms.DockStyle)
        Me.ButtonPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3744), ResourceReader.ReadInt32(3748))
        Me.ButtonPanel.Name = StringResourceReader.ReadString(25410)
        Me.ButtonPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3752), ResourceReader.ReadInt32(3756))
        Me.ButtonPanel.TabIndex = ResourceReader.ReadInt32(3760)
        '
        'CountLabel2
        '
        Me.CountLabel2.AutoSize = ResourceReader.ReadInt32(3764) <> 0
        Me.CountLabel2.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3768), CType(ResourceReader.ReadInt32(3772), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3776), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3780)))
        Me.CountLabel2.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3784), ResourceReader.ReadInt32(3788))
        Me.CountLabel2.Name = StringResourceReader.ReadString(25443)
        Me.CountLabel2.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3792), ResourceReader.ReadInt32(3796))
        Me.CountLabel2.TabIndex = ResourceReader.ReadInt32(3800)
        Me.CountLabel2.Text = StringResourceReader.ReadString(25476)
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.FromArgb(ResourceReader.ReadInt32(3804), ResourceReader.ReadInt32(3808), ResourceReader.ReadInt32(3812))
        Me.StatusLabel.BorderStyle = CType(ResourceReader.ReadInt32(3816), System.Windows.Forms.BorderStyle)
        Me.StatusLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3820), CType(ResourceReader.ReadInt32(3824), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3828), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3832)))
        Me.StatusLabel.ForeColor = SingletonHolder108.Create()
        Me.StatusLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3836), ResourceReader.ReadInt32(3840))
        Me.StatusLabel.Name = StringResourceReader.ReadString(25505)
        Me.StatusLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3844), ResourceReader.ReadInt32(3848))
        Me.StatusLabel.TabIndex = ResourceReader.ReadInt32(3852)
        Me.StatusLabel.Text = StringResourceReader.ReadString(25526)
        Me.StatusLabel.TextAlign = CType(ResourceReader.ReadInt32(3856), System.Drawing.ContentAlignment)
        Me.StatusLabel.Visible = ResourceReader.ReadInt32(3860) <> 0
        '
        'ProductListView
        '
        Dim columnHeaders As System.Windows.Forms.ColumnHeader() = New System.Windows.Forms.ColumnHeader(ResourceReader.ReadInt32(3864) - 1) {}
        columnHeaders(ResourceReader.ReadInt32(3868)) = Me.FirstColumnHeader
        columnHeaders(ResourceReader.ReadInt32(3872)) = Me.SecondColumnHeader
        Me.ProductListView.Columns.AddRange(columnHeaders)
        Me.ProductListView.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3876), CType(ResourceReader.ReadInt32(3880), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3884), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3888)))
        Holder023.Invoke(Me.ProductListView, ResourceReader.ReadInt32(3892) <> 0)
        Me.ProductListView.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3896), ResourceReader.ReadInt32(3900))
        Me.ProductListView.MultiSelect = ResourceReader.ReadInt32(3904) <> 0
        Me.ProductListView.Name = StringResourceReader.ReadString(25651)
        Me.ProductListView.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3908), ResourceReader.ReadInt32(3912))
        Me.ProductListView.TabIndex = ResourceReader.ReadInt32(3916)
        Me.ProductListView.UseCompatibleStateImageBehavior = ResourceReader.ReadInt32(3920) <> 0
        Me.ProductListView.View = CType(ResourceReader.ReadInt32(3924), System.Windows.Forms.View)
        '
        'FirstColumnHeader
        '
        Me.FirstColumnHeader.Text = StringResourceReader.ReadString(25674)
        Me.FirstColumnHeader.Width = ResourceReader.ReadInt32(3928)
        '
        'SecondColumnHeader
        '
        Me.SecondColumnHeader.Text = StringResourceReader.ReadString(9578)
        Me.SecondColumnHeader.Width = ResourceReader.ReadInt32(3932)
        '
        'ListPanel
        '
        Me.ListPanel.Controls.Add(Me.SerialLabel)
        Me.ListPanel.Controls.Add(Me.ProductIdLabel)
        Me.ListPanel.Controls.Add(Me.DescriptionLabel3)
        Me.ListPanel.Controls.Add(Me.HeaderLabel)
        Me.ListPanel.Controls.Add(Me.InputTextBox)
        Me.ListPanel.Controls.Add(Me.InfoLabel)
        Me.ListPanel.Controls.Add(Me.EpcLabel)
        Me.ListPanel.Controls.Add(Me.EpcTextBox)
        Me.ListPanel.Controls.Add(Me.TagCountLabel)
        Me.ListPanel.Controls.Add(Me.LocationLabel)
        Me.ListPanel.Controls.Add(Me.FirstQuantityTextBox)
        Me.ListPanel.Controls.Add(Me.FirstCountLabel)
        Me.ListPanel.Controls.Add(Me.DescriptionLabel)
        Me.ListPanel.Controls.Add(Me.LocationTextBox)
        Me.ListPanel.Controls.Add(Me.DateLabel)
        Me.ListPanel.Dock = CType(ResourceReader.ReadInt32(3936), System.Windows.Forms.DockStyle)
        Me.ListPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3940), ResourceReader.ReadInt32(3944))
        Me.ListPanel.Name = StringResourceReader.ReadString(25695)
        Me.ListPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3948), ResourceReader.ReadInt32(3952))
        Me.ListPanel.TabIndex = ResourceReader.ReadInt32(3956)
        '
        'SerialLabel
        '
        Me.SerialLabel.AutoSize = ResourceReader.ReadInt32(3960) <> 0
        Me.SerialLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(3964), CType(ResourceReader.ReadInt32(3968), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(3972), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(3976)))
        Me.SerialLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(3980), ResourceReader.ReadInt32(3984))
        Me.SerialLabel.Name = StringResourceReader.ReadString(25732)
        Me.SerialLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(3988), ResourceReader.ReadInt32(3992))
        Me.SerialLabel.TabIndex = ResourceReader.ReadInt32(3996)
        Me.SerialLabel.Text = StringResourceReader.ReadString(25779)
        '
        'ProductIdLabel
        '
        Me.ProductIdLabel.AutoSize = ResourceReader.ReadInt32(4000) <> 0
        Me.ProductIdLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(4004), CType(ResourceReader.ReadInt32(4008), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(4012), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(4016)))
        Me.ProductIdLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4020), ResourceReader.ReadInt32(4024))
        Me.ProductIdLabel.Name = StringResourceReader.ReadString(25822)
        Me.ProductIdLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4028), ResourceReader.ReadInt32(4032))
        Me.ProductIdLabel.TabIndex = ResourceReader.ReadInt32(4036)
        Me.ProductIdLabel.Text = StringResourceReader.ReadString(25847)
        '
        'DescriptionLabel3
        '
        Me.DescriptionLabel3.AutoSize = ResourceReader.ReadInt32(4040) <> 0
        Me.DescriptionLabel3.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(4044), CType(ResourceReader.ReadInt32(4048), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(4052), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(4056)))
        Me.DescriptionLabel3.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4060), ResourceReader.ReadInt32(4064))
        Me.DescriptionLabel3.Name = StringResourceReader.ReadString(25872)
        Me.DescriptionLabel3.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4068), ResourceReader.ReadInt32(4072))
        Me.DescriptionLabel3.TabIndex = ResourceReader.ReadInt32(4076)
        Me.DescriptionLabel3.Text = StringResourceReader.ReadString(25915)
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = ResourceReader.ReadInt32(4080) <> 0
        Me.HeaderLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4084), ResourceReader.ReadInt32(4088))
        Me.HeaderLabel.Name = StringResourceReader.ReadString(25958)
        Me.HeaderLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4092), ResourceReader.ReadInt32(4096))
        Me.HeaderLabel.TabIndex = ResourceReader.ReadInt32(4100)
        Me.HeaderLabel.Text = StringResourceReader.ReadString(25997)
        '
        'InputTextBox
        '
        Me.InputTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4104), ResourceReader.ReadInt32(4108))
        Me.InputTextBox.MaxLength = ResourceReader.ReadInt32(4112)
        Me.InputTextBox.Name = StringResourceReader.ReadString(26036)
        Me.InputTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4116), ResourceReader.ReadInt32(4120))
        Me.InputTextBox.TabIndex = ResourceReader.ReadInt32(4124)
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = ResourceReader.ReadInt32(4128) <> 0
        Me.InfoLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(4132), CType(ResourceReader.ReadInt32(4136), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(4140), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(4144)))
        Me.InfoLabel.ForeColor = SingletonHolder108.Create()
        Me.InfoLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4148), ResourceReader.ReadInt32(4152))
        Me.InfoLabel.Name = StringResourceReader.ReadString(26075)
        Me.InfoLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4156), ResourceReader.ReadInt32(4160))
        Me.InfoLabel.TabIndex = ResourceReader.ReadInt32(4164)
        Me.InfoLabel.Text = StringResourceReader.ReadString(26128)
        Me.InfoLabel.Visible = ResourceReader.ReadInt32(4168) <> 0
        '
        'EpcLabel
        '
        Me.EpcLabel.AutoSize = ResourceReader.ReadInt32(4172) <> 0
        Me.EpcLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4176), ResourceReader.ReadInt32(4180))
        Me.EpcLabel.Name = StringResourceReader.ReadString(26143)
        Me.EpcLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4184), ResourceReader.ReadInt32(4188))
        Me.EpcLabel.TabIndex = ResourceReader.ReadInt32(4192)
        Me.EpcLabel.Text = StringResourceReader.ReadString(26184)
        '
        'EpcTextBox
        '
        Holder030.Invoke(Me.EpcTextBox, ResourceReader.ReadInt32(4196) <> 0)
        Me.EpcTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4200), ResourceReader.ReadInt32(4204))
        Me.EpcTextBox.MaxLength = ResourceReader.ReadInt32(4208)
        Me.EpcTextBox.Name = StringResourceReader.ReadString(26221)
        Me.EpcTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4212), ResourceReader.ReadInt32(4216))
        Me.EpcTextBox.TabIndex = ResourceReader.ReadInt32(4220)
        '
        'TagCountLabel
        '
        Me.TagCountLabel.AutoSize = ResourceReader.ReadInt32(4224) <> 0
        Me.TagCountLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(4228), CType(ResourceReader.ReadInt32(4232), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(4236), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(4240)))
        Me.TagCountLabel.ForeColor = SingletonHolder108.Create()
        Me.TagCountLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4244), ResourceReader.ReadInt32(4248))
        Me.TagCountLabel.Name = StringResourceReader.ReadString(26262)
        Me.TagCountLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4252), ResourceReader.ReadInt32(4256))
        Me.TagCountLabel.TabIndex = ResourceReader.ReadInt32(4260)
        Me.TagCountLabel.Text = StringResourceReader.ReadString(26128)
        Me.TagCountLabel.Visible = ResourceReader.ReadInt32(4264) <> 0
        '
        'LocationLabel
        '
        Me.LocationLabel.AutoSize = ResourceReader.ReadInt32(4268) <> 0
        Me.LocationLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4272), ResourceReader.ReadInt32(4276))
        Me.LocationLabel.Name = StringResourceReader.ReadString(26317)
        Me.LocationLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4280), ResourceReader.ReadInt32(4284))
        Me.LocationLabel.TabIndex = ResourceReader.ReadInt32(4288)
        Me.LocationLabel.Text = StringResourceReader.ReadString(26354)
        '
        'FirstQuantityTextBox
        '
        Me.FirstQuantityTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4292), ResourceReader.ReadInt32(4296))
        Me.FirstQuantityTextBox.MaxLength = ResourceReader.ReadInt32(4300)
        Me.FirstQuantityTextBox.Name = StringResourceReader.ReadString(26391)
        Me.FirstQuantityTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4304), ResourceReader.ReadInt32(4308))
        Me.FirstQuantityTextBox.TabIndex = ResourceReader.ReadInt32(4312)
        '
        'FirstCountLabel
        '
        Me.FirstCountLabel.AutoSize = ResourceReader.ReadInt32(4316) <> 0
        Me.FirstCountLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4320), ResourceReader.ReadInt32(4324))
        Me.FirstCountLabel.Name = StringResourceReader.ReadString(26428)
        Me.FirstCountLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4328), ResourceReader.ReadInt32(4332))
        Me.FirstCountLabel.TabIndex = ResourceReader.ReadInt32(4336)
        Me.FirstCountLabel.Text = StringResourceReader.ReadString(26469)
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = ResourceReader.ReadInt32(4340) <> 0
        Me.DescriptionLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4344), ResourceReader.ReadInt32(4348))
        Me.DescriptionLabel.Name = StringResourceReader.ReadString(26546)
        Me.DescriptionLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4352), ResourceReader.ReadInt32(4356))
        Me.DescriptionLabel.TabIndex = ResourceReader.ReadInt32(4360)
        Me.DescriptionLabel.Text = StringResourceReader.ReadString(26581)
        '
        'LocationTextBox
        '
        Me.LocationTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4364), ResourceReader.ReadInt32(4368))
        Me.LocationTextBox.MaxLength = ResourceReader.ReadInt32(4372)
        Me.LocationTextBox.Name = StringResourceReader.ReadString(26616)
        Me.LocationTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4376), ResourceReader.ReadInt32(4380))
        Me.LocationTextBox.TabIndex = ResourceReader.ReadInt32(4384)
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = ResourceReader.ReadInt32(4388) <> 0
        Me.DateLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4392), ResourceReader.ReadInt32(4396))
        Me.DateLabel.Name = StringResourceReader.ReadString(26651)
        Me.DateLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4400), ResourceReader.ReadInt32(4404))
        Me.DateLabel.TabIndex = ResourceReader.ReadInt32(4408)
        Me.DateLabel.Text = StringResourceReader.ReadString(26690)
        '
        'InputPanel
        '
        Me.InputPanel.Controls.Add(Me.PrefixLabel)
        Me.InputPanel.Controls.Add(Me.BrowseButton)
        Me.InputPanel.Controls.Add(Me.PrintButton)
        Me.InputPanel.Controls.Add(Me.ResetButton)
        Me.InputPanel.Controls.Add(Me.SaveButton)
        Me.InputPanel.Controls.Add(Me.CancelButton)
        Me.InputPanel.Controls.Add(Me.PreviewButton)
        Me.InputPanel.Dock = CType(ResourceReader.ReadInt32(4412), System.Windows.Forms.DockStyle)
        Me.InputPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4416), ResourceReader.ReadInt32(4420))
        Me.InputPanel.Name = StringResourceReader.ReadString(26767)
        Me.InputPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4424), ResourceReader.ReadInt32(4428))
        Me.InputPanel.TabIndex = ResourceReader.ReadInt32(4432)
        '
        'PrefixLabel
        '
        Me.PrefixLabel.Anchor = CType(ResourceReader.ReadInt32(4436), System.Windows.Forms.AnchorStyles)
        Me.PrefixLabel.BorderStyle = CType(ResourceReader.ReadInt32(4440), System.Windows.Forms.BorderStyle)
        Me.PrefixLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4444), ResourceReader.ReadInt32(4448))
        Me.PrefixLabel.Name = StringResourceReader.ReadString(26794)
        Me.PrefixLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4452), ResourceReader.ReadInt32(4456))
        Me.PrefixLabel.TabIndex = ResourceReader.ReadInt32(4460)
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4464), ResourceReader.ReadInt32(4468))
        Me.BrowseButton.Name = StringResourceReader.ReadString(26837)
        Me.BrowseButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4472), ResourceReader.ReadInt32(4476))
        Me.BrowseButton.TabIndex = ResourceReader.ReadInt32(4480)
        Me.BrowseButton.Text = StringResourceReader.ReadString(26858)
        Me.BrowseButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(4484) <> 0
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType(ResourceReader.ReadInt32(4488), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4492), ResourceReader.ReadInt32(4496))
        Me.PrintButton.Name = StringResourceReader.ReadString(26875)
        Me.PrintButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4500), ResourceReader.ReadInt32(4504))
        Me.PrintButton.TabIndex = ResourceReader.ReadInt32(4508)
        Me.PrintButton.Text = StringResourceReader.ReadString(26890)
        Me.PrintButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(4512) <> 0
        '
        'ResetButton
        '
        Me.ResetButton.Anchor = CType(ResourceReader.ReadInt32(4516), System.Windows.Forms.AnchorStyles)
        Me.ResetButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4520), ResourceReader.ReadInt32(4524))
        Me.ResetButton.Name = StringResourceReader.ReadString(26905)
        Me.ResetButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4528), ResourceReader.ReadInt32(4532))
        Me.ResetButton.TabIndex = ResourceReader.ReadInt32(4536)
        Me.ResetButton.Text = StringResourceReader.ReadString(26920)
        Me.ResetButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(4540) <> 0
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType(ResourceReader.ReadInt32(4544), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4548), ResourceReader.ReadInt32(4552))
        Me.SaveButton.Name = StringResourceReader.ReadString(26935)
        Me.SaveButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4556), ResourceReader.ReadInt32(4560))
        Me.SaveButton.TabIndex = ResourceReader.ReadInt32(4564)
        Me.SaveButton.Text = StringResourceReader.ReadString(25072)
        Me.SaveButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(4568) <> 0
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType(ResourceReader.ReadInt32(4572), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4576), ResourceReader.ReadInt32(4580))
        Me.CancelButton.Name = StringResourceReader.ReadString(26954)
        Me.CancelButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4584), ResourceReader.ReadInt32(4588))
        Me.CancelButton.TabIndex = ResourceReader.ReadInt32(4592)
        Me.CancelButton.Text = StringResourceReader.ReadString(26979)
        Me.CancelButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(4596) <> 0
        '
        'PreviewButton
        '
        Me.PreviewButton.Anchor = CType(ResourceReader.ReadInt32(4600), System.Windows.Forms.AnchorStyles)
        Me.PreviewButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(4604), ResourceReader.ReadInt32(4608))
        Me.PreviewButton.Name = StringResourceReader.ReadString(27008)
        Me.PreviewButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(4612), ResourceReader.ReadInt32(4616))
        Me.PreviewButton.TabIndex = ResourceReader.ReadInt32(4620)
        Me.PreviewButton.Text = StringResourceReader.ReadString(27025)
        Me.PreviewButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(4624) <> 0
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = ResourceReader.ReadInt32(4628)
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(ResourceReader.ReadSingle(4632), ResourceReader.ReadSingle(4636))
        Me.AutoScaleMode = CType(ResourceReader.ReadInt32(4640), System.Windows.Forms.AutoScaleMode)
        Me.ClientSize = New System.Drawing.Size(ResourceReader.ReadInt32(4644), ResourceReader.ReadInt32(4648))
        Me.Controls.Add(Me.MainTableLayout)
        Me.Icon = CType(resources.GetObject(StringResourceReader.ReadString(27038)), System.Drawing.Icon)
        SingletonHolder128.Invoke(Me, ResourceReader.ReadInt32(4652) <> 0)
        InstanceHolder014.Invoke(Me, ResourceReader.ReadInt32(4656) <> 0)
        Me.Name = StringResourceReader.ReadString(27059)
        Me.Text = StringResourceReader.ReadString(24069)
        Me.MainTableLayout.ResumeLayout(ResourceReader.ReadInt32(4660) <> 0)
        Me.HeaderPanel.ResumeLayout(ResourceReader.ReadInt32(4664) <> 0)
        Me.HeaderPanel.PerformLayout()
        Me.PreviewPanel.ResumeLayout(ResourceReader.ReadInt32(4668) <> 0)
        Me.FooterPanel.ResumeLayout(ResourceReader.ReadInt32(4672) <> 0)
        Me.FooterPanel.PerformLayout()
        Me.SettingsPanel.ResumeLayout(ResourceReader.ReadInt32(4676) <> 0)
        Me.SettingsPanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(ResourceReader.ReadInt32(4680) <> 0)
        Me.ContentPanel.PerformLayout()
        Me.ButtonPanel.ResumeLayout(ResourceReader.ReadInt32(4684) <> 0)
        Me.ButtonPanel.PerformLayout()
        Me.ListPanel.ResumeLayout(ResourceReader.ReadInt32(4688) <> 0)
        Me.ListPanel.PerformLayout()
        Me.InputPanel.ResumeLayout(ResourceReader.ReadInt32(4692) <> 0)
        Me.ResumeLayout(ResourceReader.ReadInt32(4696) <> 0)
    End Sub
End Class
