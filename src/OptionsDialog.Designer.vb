Option Strict On

Imports App.Holders

Partial Public Class OptionsDialog
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(StringResourceReader.ReadString(32013))
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(StringResourceReader.ReadString(32028))
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(StringResourceReader.ReadString(32045))
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(StringResourceReader.ReadString(32066))
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsDialog))
        Me.OptionsTreeView = New System.Windows.Forms.TreeView()
        Me.OptionNameLabel = New System.Windows.Forms.Label()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.GeneralPanel = New System.Windows.Forms.Panel()
        Me.LineNumLabel = New System.Windows.Forms.Label()
        Me.LineNumTextBox = New System.Windows.Forms.TextBox()
        Me.InvertLabelPrintCheckBox = New System.Windows.Forms.CheckBox()
        Me.SapBelmedexPanel = New System.Windows.Forms.Panel()
        Me.SapBelmedexServerLabel = New System.Windows.Forms.Label()
        Me.SapBelmedexServerTextBox = New System.Windows.Forms.TextBox()
        Me.SapBelmedexPortLabel = New System.Windows.Forms.Label()
        Me.SapBelmedexPortTextBox = New System.Windows.Forms.TextBox()
        Me.DatabasePanel = New System.Windows.Forms.Panel()
        Me.ConnectionStringLabel = New System.Windows.Forms.Label()
        Me.ConnectionStringTextBox = New System.Windows.Forms.TextBox()
        Me.TestConnectionStringButton = New System.Windows.Forms.Button()
        Me.DbNoteLabel = New System.Windows.Forms.Label()
        Me.DbNoteTextLabel = New System.Windows.Forms.Label()
        Me.ApplicatorPanel = New System.Windows.Forms.Panel()
        Me.AppSerialPortLabel = New System.Windows.Forms.Label()
        Me.AppSerialPortsComboBox = New System.Windows.Forms.ComboBox()
        Me.AppTestSerialPortButton = New System.Windows.Forms.Button()
        Me.AppSerialTestResultLabel = New System.Windows.Forms.Label()
        Me.AppSerialTestResultDataLabel = New System.Windows.Forms.Label()
        Me.EmailNotificationPanel = New System.Windows.Forms.Panel()
        Me.EnableEmailNotificationsCheckBox = New System.Windows.Forms.CheckBox()
        Me.SmtpServerNameLabel = New System.Windows.Forms.Label()
        Me.SmtpServerNameTextBox = New System.Windows.Forms.TextBox()
        Me.FromAddressLabel = New System.Windows.Forms.Label()
        Me.FromAddressTextBox = New System.Windows.Forms.TextBox()
        Me.ToAddressLabel = New System.Windows.Forms.Label()
        Me.ToAddressTextBox = New System.Windows.Forms.TextBox()
        Me.SubjectLabel = New System.Windows.Forms.Label()
        Me.SubjectTextBox = New System.Windows.Forms.TextBox()
        Me.SendTestEmailButton = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.SeparatorLabel = New System.Windows.Forms.Label()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.OptionsPanel.SuspendLayout()
        Me.GeneralPanel.SuspendLayout()
        Me.SapBelmedexPanel.SuspendLayout()
        Me.DatabasePanel.SuspendLayout()
        Me.ApplicatorPanel.SuspendLayout()
        Me.EmailNotificationPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OptionsTreeView
        '
        Me.OptionsTreeView.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5724), ResourceReader.ReadInt32(5728))
        Me.OptionsTreeView.Name = StringResourceReader.ReadString(32105)
        TreeNode1.Name = StringResourceReader.ReadString(32126)
        TreeNode1.Text = StringResourceReader.ReadString(32013)
        TreeNode2.Name = StringResourceReader.ReadString(32147)
        TreeNode2.Text = StringResourceReader.ReadString(32028)
        TreeNode3.Name = StringResourceReader.ReadString(32170)
        TreeNode3.Text = StringResourceReader.ReadString(32045)
        TreeNode4.Name = StringResourceReader.ReadString(32197)
        TreeNode4.Text = StringResourceReader.ReadString(32066)
        Me.OptionsTreeView.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4})
        Me.OptionsTreeView.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5752), ResourceReader.ReadInt32(5756))
        Me.OptionsTreeView.TabIndex = ResourceReader.ReadInt32(5760)
        '
        'OptionNameLabel
        '
        Me.OptionNameLabel.BackColor = System.Drawing.SystemColors.ControlDark
        Me.OptionNameLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(5764), CType(ResourceReader.ReadInt32(5768), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(5772), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(5776)))
        Me.OptionNameLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5780), ResourceReader.ReadInt32(5784))
        Me.OptionNameLabel.Margin = New System.Windows.Forms.Padding(ResourceReader.ReadInt32(5788))
        Me.OptionNameLabel.Name = StringResourceReader.ReadString(32238)
        Me.OptionNameLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5792), ResourceReader.ReadInt32(5796))
        Me.OptionNameLabel.TabIndex = ResourceReader.ReadInt32(5800)
        Me.OptionNameLabel.Text = StringResourceReader.ReadString(32265)
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Controls.Add(Me.GeneralPanel)
        Me.OptionsPanel.Controls.Add(Me.SapBelmedexPanel)
        Me.OptionsPanel.Controls.Add(Me.DatabasePanel)
        Me.OptionsPanel.Controls.Add(Me.ApplicatorPanel)
        Me.OptionsPanel.Controls.Add(Me.EmailNotificationPanel)
        Me.OptionsPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5804), ResourceReader.ReadInt32(5808))
        Me.OptionsPanel.Name = StringResourceReader.ReadString(32326)
        Me.OptionsPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5812), ResourceReader.ReadInt32(5816))
        Me.OptionsPanel.TabIndex = ResourceReader.ReadInt32(5820)
        '
        'GeneralPanel
        '
        Me.GeneralPanel.Controls.Add(Me.LineNumLabel)
        Me.GeneralPanel.Controls.Add(Me.LineNumTextBox)
        Me.GeneralPanel.Controls.Add(Me.InvertLabelPrintCheckBox)
        Me.GeneralPanel.Dock = CType(ResourceReader.ReadInt32(5824), System.Windows.Forms.DockStyle)
        Me.GeneralPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5828), ResourceReader.ReadInt32(5832))
        Me.GeneralPanel.Name = StringResourceReader.ReadString(32347)
        Me.GeneralPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5836), ResourceReader.ReadInt32(5840))
        Me.GeneralPanel.TabIndex = ResourceReader.ReadInt32(5844)
        '
        'LineNumLabel
        '
        Me.LineNumLabel.AutoSize = ResourceReader.ReadInt32(5848) <> 0
        Me.LineNumLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5852), ResourceReader.ReadInt32(5856))
        Me.LineNumLabel.Name = StringResourceReader.ReadString(32368)
        Me.LineNumLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5860), ResourceReader.ReadInt32(5864))
        Me.LineNumLabel.TabIndex = ResourceReader.ReadInt32(5868)
        Me.LineNumLabel.Text = StringResourceReader.ReadString(32389)
        '
        'LineNumTextBox
        '
        Me.LineNumTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5872), ResourceReader.ReadInt32(5876))
        Me.LineNumTextBox.MaxLength = ResourceReader.ReadInt32(5880)
        Me.LineNumTextBox.Name = StringResourceReader.ReadString(32400)
        Me.LineNumTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5884), ResourceReader.ReadInt32(5888))
        Me.LineNumTextBox.TabIndex = ResourceReader.ReadInt32(5892)
        '
        'InvertLabelPrintCheckBox
        '
        Me.InvertLabelPrintCheckBox.AutoSize = ResourceReader.ReadInt32(5896) <> 0
        Me.InvertLabelPrintCheckBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5900), ResourceReader.ReadInt32(5904))
        Me.InvertLabelPrintCheckBox.Name = StringResourceReader.ReadString(32421)
        Me.InvertLabelPrintCheckBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5908), ResourceReader.ReadInt32(5912))
        Me.InvertLabelPrintCheckBox.TabIndex = ResourceReader.ReadInt32(5916)
        Me.InvertLabelPrintCheckBox.Text = StringResourceReader.ReadString(32460)
        Me.InvertLabelPrintCheckBox.UseVisualStyleBackColor = ResourceReader.ReadInt32(5920) <> 0
        '
        'SapBelmedexPanel
        '
        Me.SapBelmedexPanel.Controls.Add(Me.SapBelmedexServerLabel)
        Me.SapBelmedexPanel.Controls.Add(Me.SapBelmedexServerTextBox)
        Me.SapBelmedexPanel.Controls.Add(Me.SapBelmedexPortLabel)
        Me.SapBelmedexPanel.Controls.Add(Me.SapBelmedexPortTextBox)
        Me.SapBelmedexPanel.Dock = CType(ResourceReader.ReadInt32(5924), System.Windows.Forms.DockStyle)
        Me.SapBelmedexPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5928), ResourceReader.ReadInt32(5932))
        Me.SapBelmedexPanel.Name = StringResourceReader.ReadString(32497)
        Me.SapBelmedexPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5936), ResourceReader.ReadInt32(5940))
        Me.SapBelmedexPanel.TabIndex = ResourceReader.ReadInt32(5944)
        '
        'SapBelmedexServerLabel
        '
        Me.SapBelmedexServerLabel.AutoSize = ResourceReader.ReadInt32(5948) <> 0
        Me.SapBelmedexServerLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5952), ResourceReader.ReadInt32(5956))
        Me.SapBelmedexServerLabel.Name = StringResourceReader.ReadString(32516)
        Me.SapBelmedexServerLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5960), ResourceReader.ReadInt32(5964))
        Me.SapBelmedexServerLabel.TabIndex = ResourceReader.ReadInt32(5968)
        Me.SapBelmedexServerLabel.Text = StringResourceReader.ReadString(32547)
        '
        'SapBelmedexServerTextBox
        '
        Me.SapBelmedexServerTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5972), ResourceReader.ReadInt32(5976))
        Me.SapBelmedexServerTextBox.Name = StringResourceReader.ReadString(32582)
        Me.SapBelmedexServerTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5980), ResourceReader.ReadInt32(5984))
        Me.SapBelmedexServerTextBox.TabIndex = ResourceReader.ReadInt32(5988)
        '
        'SapBelmedexPortLabel
        '
        Me.SapBelmedexPortLabel.AutoSize = ResourceReader.ReadInt32(5992) <> 0
        Me.SapBelmedexPortLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5996), ResourceReader.ReadInt32(6000))
        Me.SapBelmedexPortLabel.Name = StringResourceReader.ReadString(32613)
        Me.SapBelmedexPortLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6004), ResourceReader.ReadInt32(6008))
        Me.SapBelmedexPortLabel.TabIndex = ResourceReader.ReadInt32(6012)
        Me.SapBelmedexPortLabel.Text = StringResourceReader.ReadString(32640)
        '
        'SapBelmedexPortTextBox
        '
        Me.SapBelmedexPortTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6016), ResourceReader.ReadInt32(6020))
        Me.SapBelmedexPortTextBox.MaxLength = ResourceReader.ReadInt32(6024)
        Me.SapBelmedexPortTextBox.Name = StringResourceReader.ReadString(32671)
        Me.SapBelmedexPortTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6028), ResourceReader.ReadInt32(6032))
        Me.SapBelmedexPortTextBox.TabIndex = ResourceReader.ReadInt32(6036)
        '
        'DatabasePanel
        '
        Me.DatabasePanel.Controls.Add(Me.ConnectionStringLabel)
        Me.DatabasePanel.Controls.Add(Me.ConnectionStringTextBox)
        Me.DatabasePanel.Controls.Add(Me.TestConnectionStringButton)
        Me.DatabasePanel.Controls.Add(Me.DbNoteLabel)
        Me.DatabasePanel.Controls.Add(Me.DbNoteTextLabel)
        Me.DatabasePanel.Dock = CType(ResourceReader.ReadInt32(6040), System.Windows.Forms.DockStyle)
        Me.DatabasePanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6044), ResourceReader.ReadInt32(6048))
        Me.DatabasePanel.Name = StringResourceReader.ReadString(32698)
        Me.DatabasePanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6052), ResourceReader.ReadInt32(6056))
        Me.DatabasePanel.TabIndex = ResourceReader.ReadInt32(6060)
        '
        'ConnectionStringLabel
        '
        Me.ConnectionStringLabel.AutoSize = ResourceReader.ReadInt32(6064) <> 0
        Me.ConnectionStringLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6068), ResourceReader.ReadInt32(6072))
        Me.ConnectionStringLabel.Name = StringResourceReader.ReadString(32721)
        Me.ConnectionStringLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6076), ResourceReader.ReadInt32(6080))
        Me.ConnectionStringLabel.TabIndex = ResourceReader.ReadInt32(6084)
        Me.ConnectionStringLabel.Text = StringResourceReader.ReadString(32760)
        '
        'ConnectionStringTextBox
        '
        Me.ConnectionStringTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6088), ResourceReader.ReadInt32(6092))
        Me.ConnectionStringTextBox.Name = StringResourceReader.ReadString(32817)
        Me.ConnectionStringTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6096), ResourceReader.ReadInt32(6100))
        Me.ConnectionStringTextBox.TabIndex = ResourceReader.ReadInt32(6104)
        '
        'TestConnectionStringButton
        '
        Me.TestConnectionStringButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6108), ResourceReader.ReadInt32(6112))
        Me.TestConnectionStringButton.Name = StringResourceReader.ReadString(32856)
        Me.TestConnectionStringButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6116), ResourceReader.ReadInt32(6120))
        Me.TestConnectionStringButton.TabIndex = ResourceReader.ReadInt32(6124)
        Me.TestConnectionStringButton.Text = StringResourceReader.ReadString(32885)
        Me.TestConnectionStringButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(6128) <> 0
        '
        'DbNoteLabel
        '
        Me.DbNoteLabel.AutoSize = ResourceReader.ReadInt32(6132) <> 0
        Me.DbNoteLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(6136), CType(ResourceReader.ReadInt32(6140), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(6144), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(6148)))
        Me.DbNoteLabel.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DbNoteLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6152), ResourceReader.ReadInt32(6156))
        Me.DbNoteLabel.Name = StringResourceReader.ReadString(32930)
        Me.DbNoteLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6160), ResourceReader.ReadInt32(6164))
        Me.DbNoteLabel.TabIndex = ResourceReader.ReadInt32(6168)
        Me.DbNoteLabel.Text = StringResourceReader.ReadString(32949)
        '
        'DbNoteTextLabel
        '
        Me.DbNoteTextLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(6172), CType(ResourceReader.ReadInt32(6176), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(6180), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(6184)))
        Me.DbNoteTextLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6188), ResourceReader.ReadInt32(6192))
        Me.DbNoteTextLabel.Name = StringResourceReader.ReadString(32960)
        Me.DbNoteTextLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6196), ResourceReader.ReadInt32(6200))
        Me.DbNoteTextLabel.TabIndex = ResourceReader.ReadInt32(6204)
        Me.DbNoteTextLabel.Text = StringResourceReader.ReadString(32987)
        '
        'ApplicatorPanel
        '
        Me.ApplicatorPanel.Controls.Add(Me.AppSerialPortLabel)
        Me.ApplicatorPanel.Controls.Add(Me.AppSerialPortsComboBox)
        Me.ApplicatorPanel.Controls.Add(Me.AppTestSerialPortButton)
        Me.ApplicatorPanel.Controls.Add(Me.AppSerialTestResultLabel)
        Me.ApplicatorPanel.Controls.Add(Me.AppSerialTestResultDataLabel)
        Me.ApplicatorPanel.Dock = CType(ResourceReader.ReadInt32(6208), System.Windows.Forms.DockStyle)
        Me.ApplicatorPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6212), ResourceReader.ReadInt32(6216))
        Me.ApplicatorPanel.Name = StringResourceReader.ReadString(33239)
        Me.ApplicatorPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6220), ResourceReader.ReadInt32(6224))
        Me.ApplicatorPanel.TabIndex = ResourceReader.ReadInt32(6228)
        '
        'AppSerialPortLabel
        '
        Me.AppSerialPortLabel.AutoSize = ResourceReader.ReadInt32(6232) <> 0
        Me.AppSerialPortLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6236), ResourceReader.ReadInt32(6240))
        Me.AppSerialPortLabel.Name = StringResourceReader.ReadString(33266)
        Me.AppSerialPortLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6244), ResourceReader.ReadInt32(6248))
        Me.AppSerialPortLabel.TabIndex = ResourceReader.ReadInt32(6252)
        Me.AppSerialPortLabel.Text = StringResourceReader.ReadString(33299)
        '
        'AppSerialPortsComboBox
        '
        Me.AppSerialPortsComboBox.DropDownStyle = CType(ResourceReader.ReadInt32(6256), System.Windows.Forms.ComboBoxStyle)
        Me.AppSerialPortsComboBox.FormattingEnabled = ResourceReader.ReadInt32(6260) <> 0
        Me.AppSerialPortsComboBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6264), ResourceReader.ReadInt32(6268))
        Me.AppSerialPortsComboBox.Name = StringResourceReader.ReadString(33326)
        Me.AppSerialPortsComboBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6272), ResourceReader.ReadInt32(6276))
        Me.AppSerialPortsComboBox.TabIndex = ResourceReader.ReadInt32(6280)
        '
        'AppTestSerialPortButton
        '
        Me.AppTestSerialPortButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6284), ResourceReader.ReadInt32(6288))
        Me.AppTestSerialPortButton.Name = StringResourceReader.ReadString(33361)
        Me.AppTestSerialPortButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6292), ResourceReader.ReadInt32(6296))
        Me.AppTestSerialPortButton.TabIndex = ResourceReader.ReadInt32(6300)
        Me.AppTestSerialPortButton.Text = StringResourceReader.ReadString(33402)
        Me.AppTestSerialPortButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(6304) <> 0
        '
        'AppSerialTestResultLabel
        '
        Me.AppSerialTestResultLabel.AutoSize = ResourceReader.ReadInt32(6308) <> 0
        Me.AppSerialTestResultLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6312), ResourceReader.ReadInt32(6316))
        Me.AppSerialTestResultLabel.Name = StringResourceReader.ReadString(33437)
        Me.AppSerialTestResultLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6320), ResourceReader.ReadInt32(6324))
        Me.AppSerialTestResultLabel.TabIndex = ResourceReader.ReadInt32(6328)
        Me.AppSerialTestResultLabel.Text = StringResourceReader.ReadString(33482)
        Me.AppSerialTestResultLabel.Visible = ResourceReader.ReadInt32(6332) <> 0
        '
        'AppSerialTestResultDataLabel
        '
        Me.AppSerialTestResultDataLabel.AutoSize = ResourceReader.ReadInt32(6336) <> 0
        Me.AppSerialTestResultDataLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6340), ResourceReader.ReadInt32(6344))
        Me.AppSerialTestResultDataLabel.Name = StringResourceReader.ReadString(33523)
        Me.AppSerialTestResultDataLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6348), ResourceReader.ReadInt32(6352))
        Me.AppSerialTestResultDataLabel.TabIndex = ResourceReader.ReadInt32(6356)
        Me.AppSerialTestResultDataLabel.Text = StringResourceReader.ReadString(33576)
        Me.AppSerialTestResultDataLabel.Visible = ResourceReader.ReadInt32(6360) <> 0
        '
        'EmailNotificationPanel
        '
        Me.EmailNotificationPanel.Controls.Add(Me.EnableEmailNotificationsCheckBox)
        Me.EmailNotificationPanel.Controls.Add(Me.SmtpServerNameLabel)
        Me.EmailNotificationPanel.Controls.Add(Me.SmtpServerNameTextBox)
        Me.EmailNotificationPanel.Controls.Add(Me.FromAddressLabel)
        Me.EmailNotificationPanel.Controls.Add(Me.FromAddressTextBox)
        Me.EmailNotificationPanel.Controls.Add(Me.ToAddressLabel)
        Me.EmailNotificationPanel.Controls.Add(Me.ToAddressTextBox)
        Me.EmailNotificationPanel.Controls.Add(Me.SubjectLabel)
        Me.EmailNotificationPanel.Controls.Add(Me.SubjectTextBox)
        Me.EmailNotificationPanel.Controls.Add(Me.SendTestEmailButton)
        Me.EmailNotificationPanel.Dock = CType(ResourceReader.ReadInt32(6364), System.Windows.Forms.DockStyle)
        Me.EmailNotificationPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6368), ResourceReader.ReadInt32(6372))
        Me.EmailNotificationPanel.Name = StringResourceReader.ReadString(33627)
        Me.EmailNotificationPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6376), ResourceReader.ReadInt32(6380))
        Me.EmailNotificationPanel.TabIndex = ResourceReader.ReadInt32(6384)
        '
        'EnableEmailNotificationsCheckBox
        '
        Me.EnableEmailNotificationsCheckBox.AutoSize = ResourceReader.ReadInt32(6388) <> 0
        Me.EnableEmailNotificationsCheckBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6392), ResourceReader.ReadInt32(6396))
        Me.EnableEmailNotificationsCheckBox.Name = StringResourceReader.ReadString(33668)
        Me.EnableEmailNotificationsCheckBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6400), ResourceReader.ReadInt32(6404))
        Me.EnableEmailNotificationsCheckBox.TabIndex = ResourceReader.ReadInt32(6408)
        Me.EnableEmailNotificationsCheckBox.Text = StringResourceReader.ReadString(33723)
        Me.EnableEmailNotificationsCheckBox.UseVisualStyleBackColor = ResourceReader.ReadInt32(6412) <> 0
        '
        'SmtpServerNameLabel
        '
        Me.SmtpServerNameLabel.AutoSize = ResourceReader.ReadInt32(6416) <> 0
        Me.SmtpServerNameLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6420), ResourceReader.ReadInt32(6424))
        Me.SmtpServerNameLabel.Name = StringResourceReader.ReadString(33780)
        Me.SmtpServerNameLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6428), ResourceReader.ReadInt32(6432))
        Me.SmtpServerNameLabel.TabIndex = ResourceReader.ReadInt32(6436)
        Me.SmtpServerNameLabel.Text = StringResourceReader.ReadString(33815)
        '
        'SmtpServerNameTextBox
        '
        Me.SmtpServerNameTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6440), ResourceReader.ReadInt32(6444))
        Me.SmtpServerNameTextBox.Name = StringResourceReader.ReadString(33850)
        Me.SmtpServerNameTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6448), ResourceReader.ReadInt32(6452))
        Me.SmtpServerNameTextBox.TabIndex = ResourceReader.ReadInt32(6456)
        '
        'FromAddressLabel
        '
        Me.FromAddressLabel.AutoSize = ResourceReader.ReadInt32(6460) <> 0
        Me.FromAddressLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6464), ResourceReader.ReadInt32(6468))
        Me.FromAddressLabel.Name = StringResourceReader.ReadString(33885)
        Me.FromAddressLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6472), ResourceReader.ReadInt32(6476))
        Me.FromAddressLabel.TabIndex = ResourceReader.ReadInt32(6480)
        Me.FromAddressLabel.Text = StringResourceReader.ReadString(33908)
        '
        'FromAddressTextBox
        '
        Me.FromAddressTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6484), ResourceReader.ReadInt32(6488))
        Me.FromAddressTextBox.Name = StringResourceReader.ReadString(33937)
        Me.FromAddressTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6492), ResourceReader.ReadInt32(6496))
        Me.FromAddressTextBox.TabIndex = ResourceReader.ReadInt32(6500)
        '
        'ToAddressLabel
        '
        Me.ToAddressLabel.AutoSize = ResourceReader.ReadInt32(6504) <> 0
        Me.ToAddressLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6508), ResourceReader.ReadInt32(6512))
        Me.ToAddressLabel.Name = StringResourceReader.ReadString(33966)
        Me.ToAddressLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6516), ResourceReader.ReadInt32(6520))
        Me.ToAddressLabel.TabIndex = ResourceReader.ReadInt32(6524)
        Me.ToAddressLabel.Text = StringResourceReader.ReadString(33991)
        '
        'ToAddressTextBox
        '
        Me.ToAddressTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6528), ResourceReader.ReadInt32(6532))
        Me.ToAddressTextBox.Name = StringResourceReader.ReadString(34016)
        Me.ToAddressTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6536), ResourceReader.ReadInt32(6540))
        Me.ToAddressTextBox.TabIndex = ResourceReader.ReadInt32(6544)
        '
        'SubjectLabel
        '
        Me.SubjectLabel.AutoSize = ResourceReader.ReadInt32(6548) <> 0
        Me.SubjectLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6552), ResourceReader.ReadInt32(6556))
        Me.SubjectLabel.Name = StringResourceReader.ReadString(34041)
        Me.SubjectLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6560), ResourceReader.ReadInt32(6564))
        Me.SubjectLabel.TabIndex = ResourceReader.ReadInt32(6568)
        Me.SubjectLabel.Text = StringResourceReader.ReadString(34062)
        '
        'SubjectTextBox
        '
        Me.SubjectTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6572), ResourceReader.ReadInt32(6576))
        Me.SubjectTextBox.Name = StringResourceReader.ReadString(34081)
        Me.SubjectTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6580), ResourceReader.ReadInt32(6584))
        Me.SubjectTextBox.TabIndex = ResourceReader.ReadInt32(6588)
        '
        'SendTestEmailButton
        '
        Me.SendTestEmailButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6592), ResourceReader.ReadInt32(6596))
        Me.SendTestEmailButton.Name = StringResourceReader.ReadString(34102)
        Me.SendTestEmailButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6600), ResourceReader.ReadInt32(6604))
        Me.SendTestEmailButton.TabIndex = ResourceReader.ReadInt32(6608)
        Me.SendTestEmailButton.Text = StringResourceReader.ReadString(34135)
        Me.SendTestEmailButton.TextAlign = CType(ResourceReader.ReadInt32(6612), System.Drawing.ContentAlignment)
        Me.SendTestEmailButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(6616) <> 0
        '
        'ImageList
        '
        Me.ImageList.ColorDepth = CType(ResourceReader.ReadInt32(6620), System.Windows.Forms.ColorDepth)
        Me.ImageList.ImageSize = New System.Drawing.Size(ResourceReader.ReadInt32(6624), ResourceReader.ReadInt32(6628))
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'SeparatorLabel
        '
        Me.SeparatorLabel.BorderStyle = CType(ResourceReader.ReadInt32(6632), System.Windows.Forms.BorderStyle)
        Me.SeparatorLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6636), ResourceReader.ReadInt32(6640))
        Me.SeparatorLabel.Name = StringResourceReader.ReadString(34168)
        Me.SeparatorLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6644), ResourceReader.ReadInt32(6648))
        Me.SeparatorLabel.TabIndex = ResourceReader.ReadInt32(6652)
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType(ResourceReader.ReadInt32(6656), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6660), ResourceReader.ReadInt32(6664))
        Me.OkButton.Name = StringResourceReader.ReadString(34193)
        Me.OkButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6668), ResourceReader.ReadInt32(6672))
        Me.OkButton.TabIndex = ResourceReader.ReadInt32(6676)
        Me.OkButton.Text = StringResourceReader.ReadString(10159)
        Me.OkButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(6680) <> 0
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType(ResourceReader.ReadInt32(6684), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = CType(ResourceReader.ReadInt32(6688), System.Windows.Forms.DialogResult)
        Me.CancelButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6692), ResourceReader.ReadInt32(6696))
        Me.CancelButton.Name = StringResourceReader.ReadString(26935)
        Me.CancelButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6700), ResourceReader.ReadInt32(6704))
        Me.CancelButton.TabIndex = ResourceReader.ReadInt32(6708)
        Me.CancelButton.Text = StringResourceReader.ReadString(25072)
        Me.CancelButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(6712) <> 0
        '
        'OptionsDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(ResourceReader.ReadSingle(6716), ResourceReader.ReadSingle(6720))
        Me.AutoScaleMode = CType(ResourceReader.ReadInt32(6724), System.Windows.Forms.AutoScaleMode)
        Me.ClientSize = New System.Drawing.Size(ResourceReader.ReadInt32(6728), ResourceReader.ReadInt32(6732))
        Me.Controls.Add(Me.OptionsTreeView)
        Me.Controls.Add(Me.OptionNameLabel)
        Me.Controls.Add(Me.OptionsPanel)
        Me.Controls.Add(Me.SeparatorLabel)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelButton)
        Me.FormBorderStyle = CType(ResourceReader.ReadInt32(6736), System.Windows.Forms.FormBorderStyle)
        Me.Icon = CType(resources.GetObject(StringResourceReader.ReadString(27038)), System.Drawing.Icon)
        Me.MaximizeBox = ResourceReader.ReadInt32(6740) <> 0
        Me.MinimizeBox = ResourceReader.ReadInt32(6744) <> 0
        Me.Name = StringResourceReader.ReadString(34204)
        Me.ShowInTaskbar = ResourceReader.ReadInt32(6748) <> 0
        Me.StartPosition = CType(ResourceReader.ReadInt32(6752), System.Windows.Forms.FormStartPosition)
        Me.Text = StringResourceReader.ReadString(34231)
        Me.OptionsPanel.ResumeLayout(ResourceReader.ReadInt32(6756) <> 0)
        Me.GeneralPanel.ResumeLayout(ResourceReader.ReadInt32(6760) <> 0)
        Me.GeneralPanel.PerformLayout()
        Me.SapBelmedexPanel.ResumeLayout(ResourceReader.ReadInt32(6764) <> 0)
        Me.SapBelmedexPanel.PerformLayout()
        Me.DatabasePanel.ResumeLayout(ResourceReader.ReadInt32(6768) <> 0)
        Me.DatabasePanel.PerformLayout()
        Me.ApplicatorPanel.ResumeLayout(ResourceReader.ReadInt32(6772) <> 0)
        Me.ApplicatorPanel.PerformLayout()
        Me.EmailNotificationPanel.ResumeLayout(ResourceReader.ReadInt32(6776) <> 0)
        Me.EmailNotificationPanel.PerformLayout()
        Me.ResumeLayout(ResourceReader.ReadInt32(6780) <> 0)

    End Sub
End Class
