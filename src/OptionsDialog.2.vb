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
        Me.CategoryTree = New System.Windows.Forms.TreeView()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.OptionsPanel2 = New System.Windows.Forms.Panel()
        Me.FormatPanel = New System.Windows.Forms.Panel()
        Me.PrefixLabel = New System.Windows.Forms.Label()
        Me.PrefixTextBox = New System.Windows.Forms.TextBox()
        Me.EnableCheckBox = New System.Windows.Forms.CheckBox()
        Me.TagPanel = New System.Windows.Forms.Panel()
        Me.TagLabel = New System.Windows.Forms.Label()
        Me.TagTextBox = New System.Windows.Forms.TextBox()
        Me.ColorLabel = New System.Windows.Forms.Label()
        Me.ColorTextBox = New System.Windows.Forms.TextBox()
        Me.LabelPanel = New System.Windows.Forms.Panel()
        Me.WidthLabel = New System.Windows.Forms.Label()
        Me.ConnectionStringTextBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.PreviewLabel = New System.Windows.Forms.Label()
        Me.PreviewValueLabel = New System.Windows.Forms.Label()
        Me.ImagePanel = New System.Windows.Forms.Panel()
        Me.ImageLabel = New System.Windows.Forms.Label()
        Me.ChoiceComboBox = New System.Windows.Forms.ComboBox()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.ShowGridCheckBox = New System.Windows.Forms.CheckBox()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.NoteTextBox = New System.Windows.Forms.TextBox()
        Me.FontLabel = New System.Windows.Forms.Label()
        Me.FontTextBox = New System.Windows.Forms.TextBox()
        Me.OffsetLabel = New System.Windows.Forms.Label()
        Me.OffsetTextBox = New System.Windows.Forms.TextBox()
        Me.SpacingLabel = New System.Windows.Forms.Label()
        Me.SpacingTextBox = New System.Windows.Forms.TextBox()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.DefaultsButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.OptionsPanel2.SuspendLayout()
        Me.FormatPanel.SuspendLayout()
        Me.TagPanel.SuspendLayout()
        Me.LabelPanel.SuspendLayout()
        Me.ImagePanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'CategoryTree
        '
        Me.CategoryTree.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5724), ResourceReader.ReadInt32(5728))
        Me.CategoryTree.Name = StringResourceReader.ReadString(32105)
        TreeNode1.Name = StringResourceReader.ReadString(32126)
        TreeNode1.Text = StringResourceReader.ReadString(32013)
        TreeNode2.Name = StringResourceReader.ReadString(32147)
        TreeNode2.Text = StringResourceReader.ReadString(32028)
        TreeNode3.Name = StringResourceReader.ReadString(32170)
        TreeNode3.Text = StringResourceReader.ReadString(32045)
        TreeNode4.Name = StringResourceReader.ReadString(32197)
        TreeNode4.Text = StringResourceReader.ReadString(32066)
        Me.CategoryTree.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4})
        Me.CategoryTree.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5752), ResourceReader.ReadInt32(5756))
        Me.CategoryTree.TabIndex = ResourceReader.ReadInt32(5760)
        '
        'HintLabel
        '
        Me.HintLabel.BackColor = System.Drawing.SystemColors.ControlDark
        Me.HintLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(5764), CType(ResourceReader.ReadInt32(5768), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(5772), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(5776)))
        Me.HintLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5780), ResourceReader.ReadInt32(5784))
        Me.HintLabel.Margin = New System.Windows.Forms.Padding(ResourceReader.ReadInt32(5788))
        Me.HintLabel.Name = StringResourceReader.ReadString(32238)
        Me.HintLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5792), ResourceReader.ReadInt32(5796))
        Me.HintLabel.TabIndex = ResourceReader.ReadInt32(5800)
        Me.HintLabel.Text = StringResourceReader.ReadString(32265)
        '
        'OptionsPanel2
        '
        Me.OptionsPanel2.Controls.Add(Me.FormatPanel)
        Me.OptionsPanel2.Controls.Add(Me.TagPanel)
        Me.OptionsPanel2.Controls.Add(Me.LabelPanel)
        Me.OptionsPanel2.Controls.Add(Me.ImagePanel)
        Me.OptionsPanel2.Controls.Add(Me.ButtonPanel)
        Me.OptionsPanel2.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5804), ResourceReader.ReadInt32(5808))
        Me.OptionsPanel2.Name = StringResourceReader.ReadString(32326)
        Me.OptionsPanel2.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5812), ResourceReader.ReadInt32(5816))
        Me.OptionsPanel2.TabIndex = ResourceReader.ReadInt32(5820)
        '
        'FormatPanel
        '
        Me.FormatPanel.Controls.Add(Me.PrefixLabel)
        Me.FormatPanel.Controls.Add(Me.PrefixTextBox)
        Me.FormatPanel.Controls.Add(Me.EnableCheckBox)
        Me.FormatPanel.Dock = CType(ResourceReader.ReadInt32(5824), System.Windows.Forms.DockStyle)
        Me.FormatPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5828), ResourceReader.ReadInt32(5832))
        Me.FormatPanel.Name = StringResourceReader.ReadString(32347)
        Me.FormatPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5836), ResourceReader.ReadInt32(5840))
        Me.FormatPanel.TabIndex = ResourceReader.ReadInt32(5844)
        '
        'PrefixLabel
        '
        Me.PrefixLabel.AutoSize = ResourceReader.ReadInt32(5848) <> 0
        Me.PrefixLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5852), ResourceReader.ReadInt32(5856))
        Me.PrefixLabel.Name = StringResourceReader.ReadString(32368)
        Me.PrefixLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5860), ResourceReader.ReadInt32(5864))
        Me.PrefixLabel.TabIndex = ResourceReader.ReadInt32(5868)
        Me.PrefixLabel.Text = StringResourceReader.ReadString(32389)
        '
        'PrefixTextBox
        '
        Me.PrefixTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5872), ResourceReader.ReadInt32(5876))
        Me.PrefixTextBox.MaxLength = ResourceReader.ReadInt32(5880)
        Me.PrefixTextBox.Name = StringResourceReader.ReadString(32400)
        Me.PrefixTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5884), ResourceReader.ReadInt32(5888))
        Me.PrefixTextBox.TabIndex = ResourceReader.ReadInt32(5892)
        '
        'EnableCheckBox
        '
        Me.EnableCheckBox.AutoSize = ResourceReader.ReadInt32(5896) <> 0
        Me.EnableCheckBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5900), ResourceReader.ReadInt32(5904))
        Me.EnableCheckBox.Name = StringResourceReader.ReadString(32421)
        Me.EnableCheckBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5908), ResourceReader.ReadInt32(5912))
        Me.EnableCheckBox.TabIndex = ResourceReader.ReadInt32(5916)
        Me.EnableCheckBox.Text = StringResourceReader.ReadString(32460)
        Me.EnableCheckBox.UseVisualStyleBackColor = ResourceReader.ReadInt32(5920) <> 0
        '
        'TagPanel
        '
        Me.TagPanel.Controls.Add(Me.TagLabel)
        Me.TagPanel.Controls.Add(Me.TagTextBox)
        Me.TagPanel.Controls.Add(Me.ColorLabel)
        Me.TagPanel.Controls.Add(Me.ColorTextBox)
        Me.TagPanel.Dock = CType(ResourceReader.ReadInt32(5924), System.Windows.Forms.DockStyle)
        Me.TagPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5928), ResourceReader.ReadInt32(5932))
        Me.TagPanel.Name = StringResourceReader.ReadString(32497)
        Me.TagPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5936), ResourceReader.ReadInt32(5940))
        Me.TagPanel.TabIndex = ResourceReader.ReadInt32(5944)
        '
        'TagLabel
        '
        Me.TagLabel.AutoSize = ResourceReader.ReadInt32(5948) <> 0
        Me.TagLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5952), ResourceReader.ReadInt32(5956))
        Me.TagLabel.Name = StringResourceReader.ReadString(32516)
        Me.TagLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5960), ResourceReader.ReadInt32(5964))
        Me.TagLabel.TabIndex = ResourceReader.ReadInt32(5968)
        Me.TagLabel.Text = StringResourceReader.ReadString(32547)
        '
        'TagTextBox
        '
        Me.TagTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5972), ResourceReader.ReadInt32(5976))
        Me.TagTextBox.Name = StringResourceReader.ReadString(32582)
        Me.TagTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(5980), ResourceReader.ReadInt32(5984))
        Me.TagTextBox.TabIndex = ResourceReader.ReadInt32(5988)
        '
        'ColorLabel
        '
        Me.ColorLabel.AutoSize = ResourceReader.ReadInt32(5992) <> 0
        Me.ColorLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(5996), ResourceReader.ReadInt32(6000))
        Me.ColorLabel.Name = StringResourceReader.ReadString(32613)
        Me.ColorLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6004), ResourceReader.ReadInt32(6008))
        Me.ColorLabel.TabIndex = ResourceReader.ReadInt32(6012)
        Me.ColorLabel.Text = StringResourceReader.ReadString(32640)
        '
        'ColorTextBox
        '
        Me.ColorTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6016), ResourceReader.ReadInt32(6020))
        Me.ColorTextBox.MaxLength = ResourceReader.ReadInt32(6024)
        Me.ColorTextBox.Name = StringResourceReader.ReadString(32671)
        Me.ColorTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6028), ResourceReader.ReadInt32(6032))
        Me.ColorTextBox.TabIndex = ResourceReader.ReadInt32(6036)
        '
        'LabelPanel
        '
        Me.LabelPanel.Controls.Add(Me.WidthLabel)
        Me.LabelPanel.Controls.Add(Me.ConnectionStringTextBox)
        Me.LabelPanel.Controls.Add(Me.BrowseButton)
        Me.LabelPanel.Controls.Add(Me.PreviewLabel)
        Me.LabelPanel.Controls.Add(Me.PreviewValueLabel)
        Me.LabelPanel.Dock = CType(ResourceReader.ReadInt32(6040), System.Windows.Forms.DockStyle)
        Me.LabelPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6044), ResourceReader.ReadInt32(6048))
        Me.LabelPanel.Name = StringResourceReader.ReadString(32698)
        Me.LabelPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6052), ResourceReader.ReadInt32(6056))
        Me.LabelPanel.TabIndex = ResourceReader.ReadInt32(6060)
        '
        'WidthLabel
        '
        Me.WidthLabel.AutoSize = ResourceReader.ReadInt32(6064) <> 0
        Me.WidthLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6068), ResourceReader.ReadInt32(6072))
        Me.WidthLabel.Name = StringResourceReader.ReadString(32721)
        Me.WidthLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6076), ResourceReader.ReadInt32(6080))
        Me.WidthLabel.TabIndex = ResourceReader.ReadInt32(6084)
        Me.WidthLabel.Text = StringResourceReader.ReadString(32760)
        '
        'ConnectionStringTextBox
        '
        Me.ConnectionStringTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6088), ResourceReader.ReadInt32(6092))
        Me.ConnectionStringTextBox.Name = StringResourceReader.ReadString(32817)
        Me.ConnectionStringTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6096), ResourceReader.ReadInt32(6100))
        Me.ConnectionStringTextBox.TabIndex = ResourceReader.ReadInt32(6104)
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6108), ResourceReader.ReadInt32(6112))
        Me.BrowseButton.Name = StringResourceReader.ReadString(32856)
        Me.BrowseButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6116), ResourceReader.ReadInt32(6120))
        Me.BrowseButton.TabIndex = ResourceReader.ReadInt32(6124)
        Me.BrowseButton.Text = StringResourceReader.ReadString(32885)
        Me.BrowseButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(6128) <> 0
        '
        'PreviewLabel
        '
        Me.PreviewLabel.AutoSize = ResourceReader.ReadInt32(6132) <> 0
        Me.PreviewLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(6136), CType(ResourceReader.ReadInt32(6140), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(6144), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(6148)))
        Me.PreviewLabel.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PreviewLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6152), ResourceReader.ReadInt32(6156))
        Me.PreviewLabel.Name = StringResourceReader.ReadString(32930)
        Me.PreviewLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6160), ResourceReader.ReadInt32(6164))
        Me.PreviewLabel.TabIndex = ResourceReader.ReadInt32(6168)
        Me.PreviewLabel.Text = StringResourceReader.ReadString(32949)
        '
        'PreviewValueLabel
        '
        Me.PreviewValueLabel.Font = New System.Drawing.Font(StringResourceReader.ReadString(10375), ResourceReader.ReadSingle(6172), CType(ResourceReader.ReadInt32(6176), System.Drawing.FontStyle), CType(ResourceReader.ReadInt32(6180), System.Drawing.GraphicsUnit), CByte(ResourceReader.ReadInt32(6184)))
        Me.PreviewValueLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6188), ResourceReader.ReadInt32(6192))
        Me.PreviewValueLabel.Name = StringResourceReader.ReadString(32960)
        Me.PreviewValueLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6196), ResourceReader.ReadInt32(6200))
        Me.PreviewValueLabel.TabIndex = ResourceReader.ReadInt32(6204)
        Me.PreviewValueLabel.Text = StringResourceReader.ReadString(32987)
        '
        'ImagePanel
        '
        Me.ImagePanel.Controls.Add(Me.ImageLabel)
        Me.ImagePanel.Controls.Add(Me.ChoiceComboBox)
        Me.ImagePanel.Controls.Add(Me.ResetButton)
        Me.ImagePanel.Controls.Add(Me.SizeLabel)
        Me.ImagePanel.Controls.Add(Me.DetailLabel)
        Me.ImagePanel.Dock = CType(ResourceReader.ReadInt32(6208), System.Windows.Forms.DockStyle)
        Me.ImagePanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6212), ResourceReader.ReadInt32(6216))
        Me.ImagePanel.Name = StringResourceReader.ReadString(33239)
        Me.ImagePanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6220), ResourceReader.ReadInt32(6224))
        Me.ImagePanel.TabIndex = ResourceReader.ReadInt32(6228)
        '
        'ImageLabel
        '
        Me.ImageLabel.AutoSize = ResourceReader.ReadInt32(6232) <> 0
        Me.ImageLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6236), ResourceReader.ReadInt32(6240))
        Me.ImageLabel.Name = StringResourceReader.ReadString(33266)
        Me.ImageLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6244), ResourceReader.ReadInt32(6248))
        Me.ImageLabel.TabIndex = ResourceReader.ReadInt32(6252)
        Me.ImageLabel.Text = StringResourceReader.ReadString(33299)
        '
        'ChoiceComboBox
        '
        Me.ChoiceComboBox.DropDownStyle = CType(ResourceReader.ReadInt32(6256), System.Windows.Forms.ComboBoxStyle)
        Me.ChoiceComboBox.FormattingEnabled = ResourceReader.ReadInt32(6260) <> 0
        Me.ChoiceComboBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6264), ResourceReader.ReadInt32(6268))
        Me.ChoiceComboBox.Name = StringResourceReader.ReadString(33326)
        Me.ChoiceComboBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6272), ResourceReader.ReadInt32(6276))
        Me.ChoiceComboBox.TabIndex = ResourceReader.ReadInt32(6280)
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6284), ResourceReader.ReadInt32(6288))
        Me.ResetButton.Name = StringResourceReader.ReadString(33361)
        Me.ResetButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6292), ResourceReader.ReadInt32(6296))
        Me.ResetButton.TabIndex = ResourceReader.ReadInt32(6300)
        Me.ResetButton.Text = StringResourceReader.ReadString(33402)
        Me.ResetButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(6304) <> 0
        '
        'SizeLabel
        '
        Me.SizeLabel.AutoSize = ResourceReader.ReadInt32(6308) <> 0
        Me.SizeLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6312), ResourceReader.ReadInt32(6316))
        Me.SizeLabel.Name = StringResourceReader.ReadString(33437)
        Me.SizeLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6320), ResourceReader.ReadInt32(6324))
        Me.SizeLabel.TabIndex = ResourceReader.ReadInt32(6328)
        Me.SizeLabel.Text = StringResourceReader.ReadString(33482)
        Me.SizeLabel.Visible = ResourceReader.ReadInt32(6332) <> 0
        '
        'DetailLabel
        '
        Me.DetailLabel.AutoSize = ResourceReader.ReadInt32(6336) <> 0
        Me.DetailLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6340), ResourceReader.ReadInt32(6344))
        Me.DetailLabel.Name = StringResourceReader.ReadString(33523)
        Me.DetailLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6348), ResourceReader.ReadInt32(6352))
        Me.DetailLabel.TabIndex = ResourceReader.ReadInt32(6356)
        Me.DetailLabel.Text = StringResourceReader.ReadString(33576)
        Me.DetailLabel.Visible = ResourceReader.ReadInt32(6360) <> 0
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.ShowGridCheckBox)
        Me.ButtonPanel.Controls.Add(Me.NoteLabel)
        Me.ButtonPanel.Controls.Add(Me.NoteTextBox)
        Me.ButtonPanel.Controls.Add(Me.FontLabel)
        Me.ButtonPanel.Controls.Add(Me.FontTextBox)
        Me.ButtonPanel.Controls.Add(Me.OffsetLabel)
        Me.ButtonPanel.Controls.Add(Me.OffsetTextBox)
        Me.ButtonPanel.Controls.Add(Me.SpacingLabel)
        Me.ButtonPanel.Controls.Add(Me.SpacingTextBox)
        Me.ButtonPanel.Controls.Add(Me.ApplyButton)
        Me.ButtonPanel.Dock = CType(ResourceReader.ReadInt32(6364), System.Windows.Forms.DockStyle)
        Me.ButtonPanel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6368), ResourceReader.ReadInt32(6372))
        Me.ButtonPanel.Name = StringResourceReader.ReadString(33627)
        Me.ButtonPanel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6376), ResourceReader.ReadInt32(6380))
        Me.ButtonPanel.TabIndex = ResourceReader.ReadInt32(6384)
        '
        'ShowGridCheckBox
        '
        Me.ShowGridCheckBox.AutoSize = ResourceReader.ReadInt32(6388) <> 0
        Me.ShowGridCheckBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6392), ResourceReader.ReadInt32(6396))
        Me.ShowGridCheckBox.Name = StringResourceReader.ReadString(33668)
        Me.ShowGridCheckBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6400), ResourceReader.ReadInt32(6404))
        Me.ShowGridCheckBox.TabIndex = ResourceReader.ReadInt32(6408)
        Me.ShowGridCheckBox.Text = StringResourceReader.ReadString(33723)
        Me.ShowGridCheckBox.UseVisualStyleBackColor = ResourceReader.ReadInt32(6412) <> 0
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = ResourceReader.ReadInt32(6416) <> 0
        Me.NoteLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6420), ResourceReader.ReadInt32(6424))
        Me.NoteLabel.Name = StringResourceReader.ReadString(33780)
        Me.NoteLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6428), ResourceReader.ReadInt32(6432))
        Me.NoteLabel.TabIndex = ResourceReader.ReadInt32(6436)
        Me.NoteLabel.Text = StringResourceReader.ReadString(33815)
        '
        'NoteTextBox
        '
        Me.NoteTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6440), ResourceReader.ReadInt32(6444))
        Me.NoteTextBox.Name = StringResourceReader.ReadString(33850)
        Me.NoteTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6448), ResourceReader.ReadInt32(6452))
        Me.NoteTextBox.TabIndex = ResourceReader.ReadInt32(6456)
        '
        'FontLabel
        '
        Me.FontLabel.AutoSize = ResourceReader.ReadInt32(6460) <> 0
        Me.FontLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6464), ResourceReader.ReadInt32(6468))
        Me.FontLabel.Name = StringResourceReader.ReadString(33885)
        Me.FontLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6472), ResourceReader.ReadInt32(6476))
        Me.FontLabel.TabIndex = ResourceReader.ReadInt32(6480)
        Me.FontLabel.Text = StringResourceReader.ReadString(33908)
        '
        'FontTextBox
        '
        Me.FontTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6484), ResourceReader.ReadInt32(6488))
        Me.FontTextBox.Name = StringResourceReader.ReadString(33937)
        Me.FontTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6492), ResourceReader.ReadInt32(6496))
        Me.FontTextBox.TabIndex = ResourceReader.ReadInt32(6500)
        '
        'OffsetLabel
        '
        Me.OffsetLabel.AutoSize = ResourceReader.ReadInt32(6504) <> 0
        Me.OffsetLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6508), ResourceReader.ReadInt32(6512))
        Me.OffsetLabel.Name = StringResourceReader.ReadString(33966)
        Me.OffsetLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6516), ResourceReader.ReadInt32(6520))
        Me.OffsetLabel.TabIndex = ResourceReader.ReadInt32(6524)
        Me.OffsetLabel.Text = StringResourceReader.ReadString(33991)
        '
        'OffsetTextBox
        '
        Me.OffsetTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6528), ResourceReader.ReadInt32(6532))
        Me.OffsetTextBox.Name = StringResourceReader.ReadString(34016)
        Me.OffsetTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6536), ResourceReader.ReadInt32(6540))
        Me.OffsetTextBox.TabIndex = ResourceReader.ReadInt32(6544)
        '
        'SpacingLabel
        '
        Me.SpacingLabel.AutoSize = ResourceReader.ReadInt32(6548) <> 0
        Me.SpacingLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6552), ResourceReader.ReadInt32(6556))
        Me.SpacingLabel.Name = StringResourceReader.ReadString(34041)
        Me.SpacingLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6560), ResourceReader.ReadInt32(6564))
        Me.SpacingLabel.TabIndex = ResourceReader.ReadInt32(6568)
        Me.SpacingLabel.Text = StringResourceReader.ReadString(34062)
        '
        'SpacingTextBox
        '
        Me.SpacingTextBox.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6572), ResourceReader.ReadInt32(6576))
        Me.SpacingTextBox.Name = StringResourceReader.ReadString(34081)
        Me.SpacingTextBox.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6580), ResourceReader.ReadInt32(6584))
        Me.SpacingTextBox.TabIndex = ResourceReader.ReadInt32(6588)
        '
        'ApplyButton
        '
        Me.ApplyButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6592), ResourceReader.ReadInt32(6596))
        Me.ApplyButton.Name = StringResourceReader.ReadString(34102)
        Me.ApplyButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6600), ResourceReader.ReadInt32(6604))
        Me.ApplyButton.TabIndex = ResourceReader.ReadInt32(6608)
        Me.ApplyButton.Text = StringResourceReader.ReadString(34135)
        Me.ApplyButton.TextAlign = CType(ResourceReader.ReadInt32(6612), System.Drawing.ContentAlignment)
        Me.ApplyButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(6616) <> 0
        '
        'IconList
        '
        Me.IconList.ColorDepth = CType(ResourceReader.ReadInt32(6620), System.Windows.Forms.ColorDepth)
        Me.IconList.ImageSize = New System.Drawing.Size(ResourceReader.ReadInt32(6624), ResourceReader.ReadInt32(6628))
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        '
        'CountLabel
        '
        Me.CountLabel.BorderStyle = CType(ResourceReader.ReadInt32(6632), System.Windows.Forms.BorderStyle)
        Me.CountLabel.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6636), ResourceReader.ReadInt32(6640))
        Me.CountLabel.Name = StringResourceReader.ReadString(34168)
        Me.CountLabel.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6644), ResourceReader.ReadInt32(6648))
        Me.CountLabel.TabIndex = ResourceReader.ReadInt32(6652)
        '
        'DefaultsButton
        '
        Me.DefaultsButton.Anchor = CType(ResourceReader.ReadInt32(6656), System.Windows.Forms.AnchorStyles)
        Me.DefaultsButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6660), ResourceReader.ReadInt32(6664))
        Me.DefaultsButton.Name = StringResourceReader.ReadString(34193)
        Me.DefaultsButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6668), ResourceReader.ReadInt32(6672))
        Me.DefaultsButton.TabIndex = ResourceReader.ReadInt32(6676)
        Me.DefaultsButton.Text = StringResourceReader.ReadString(10159)
        Me.DefaultsButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(6680) <> 0
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType(ResourceReader.ReadInt32(6684), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.DialogResult = CType(ResourceReader.ReadInt32(6688), System.Windows.Forms.DialogResult)
        Me.HelpButton.Location = New System.Drawing.Point(ResourceReader.ReadInt32(6692), ResourceReader.ReadInt32(6696))
        Me.HelpButton.Name = StringResourceReader.ReadString(26935)
        Me.HelpButton.Size = New System.Drawing.Size(ResourceReader.ReadInt32(6700), ResourceReader.ReadInt32(6704))
        Me.HelpButton.TabIndex = ResourceReader.ReadInt32(6708)
        Me.HelpButton.Text = StringResourceReader.ReadString(25072)
        Me.HelpButton.UseVisualStyleBackColor = ResourceReader.ReadInt32(6712) <> 0
        '
        'OptionsDialog
        '
        Me.AcceptButton = Me.DefaultsButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(ResourceReader.ReadSingle(6716), ResourceReader.ReadSingle(6720))
        Me.AutoScaleMode = CType(ResourceReader.ReadInt32(6724), System.Windows.Forms.AutoScaleMode)
        Me.CancelButton = Me.HelpButton
        Me.ClientSize = New System.Drawing.Size(ResourceReader.ReadInt32(6728), ResourceReader.ReadInt32(6732))
        Me.Controls.Add(Me.CategoryTree)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.OptionsPanel2)
        Me.Controls.Add(Me.CountLabel)
        Me.Controls.Add(Me.DefaultsButton)
        Me.Controls.Add(Me.HelpButton)
        Me.FormBorderStyle = CType(ResourceReader.ReadInt32(6736), System.Windows.Forms.FormBorderStyle)
        Me.Icon = CType(resources.GetObject(StringResourceReader.ReadString(27038)), System.Drawing.Icon)
        Me.MaximizeBox = ResourceReader.ReadInt32(6740) <> 0
        Me.MinimizeBox = ResourceReader.ReadInt32(6744) <> 0
        Me.Name = StringResourceReader.ReadString(34204)
        Me.ShowInTaskbar = ResourceReader.ReadInt32(6748) <> 0
        Me.StartPosition = CType(ResourceReader.ReadInt32(6752), System.Windows.Forms.FormStartPosition)
        Me.Text = StringResourceReader.ReadString(34231)
        Me.OptionsPanel2.ResumeLayout(ResourceReader.ReadInt32(6756) <> 0)
        Me.FormatPanel.ResumeLayout(ResourceReader.ReadInt32(6760) <> 0)
        Me.FormatPanel.PerformLayout()
        Me.TagPanel.ResumeLayout(ResourceReader.ReadInt32(6764) <> 0)
        Me.TagPanel.PerformLayout()
        Me.LabelPanel.ResumeLayout(ResourceReader.ReadInt32(6768) <> 0)
        Me.LabelPanel.PerformLayout()
        Me.ImagePanel.ResumeLayout(ResourceReader.ReadInt32(6772) <> 0)
        Me.ImagePanel.PerformLayout()
        Me.ButtonPanel.ResumeLayout(ResourceReader.ReadInt32(6776) <> 0)
        Me.ButtonPanel.PerformLayout()
        Me.ResumeLayout(ResourceReader.ReadInt32(6780) <> 0)

    End Sub
End Class
