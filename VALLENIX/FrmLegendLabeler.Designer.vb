Partial Friend Class FrmLegendLabeler
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLegendLabeler))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdReset = New System.Windows.Forms.Button
        Me.CmdApply = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdAddFormattingStatement = New System.Windows.Forms.Button
        Me.CmdSaveQuickPick = New System.Windows.Forms.Button
        Me.CmdDeleteQuickPick = New System.Windows.Forms.Button
        Me.ChkDetailedVerify = New System.Windows.Forms.CheckBox
        Me.CmdSaveExpression = New System.Windows.Forms.Button
        Me.CmdLoadExpression = New System.Windows.Forms.Button
        Me.CmdVerifyExpression = New System.Windows.Forms.Button
        Me.CmdAddField = New System.Windows.Forms.Button
        Me.CmdShowValues = New System.Windows.Forms.Button
        Me.cmdExportQuickPicks = New System.Windows.Forms.Button
        Me.CmdOK = New System.Windows.Forms.Button
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog
        Me.CmdHelp = New System.Windows.Forms.Button
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me.TabPageIntroduction = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.TabPageExpression = New System.Windows.Forms.TabPage
        Me.FraFormattingStatements = New System.Windows.Forms.GroupBox
        Me.CmbFormattingStatements = New System.Windows.Forms.ComboBox
        Me.LblFormattingStatements = New System.Windows.Forms.Label
        Me.lblFormatDescription = New System.Windows.Forms.Label
        Me.FraExpression = New System.Windows.Forms.GroupBox
        Me.CmbQuickPicks = New System.Windows.Forms.ComboBox
        Me.TxtExpression = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.LblExpression = New System.Windows.Forms.Label
        Me.FraLabelFields = New System.Windows.Forms.GroupBox
        Me.LstLabelFields = New System.Windows.Forms.ListBox
        Me.CmdShowType = New System.Windows.Forms.Button
        Me.LblLabelFields = New System.Windows.Forms.Label
        Me.TabPageOptions = New System.Windows.Forms.TabPage
        Me.txtWrapLength = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.OptApplyAll = New System.Windows.Forms.RadioButton
        Me.OptApplyDefinitionQuery = New System.Windows.Forms.RadioButton
        Me.OptApplySelection = New System.Windows.Forms.RadioButton
        Me.FrameToolOptions = New System.Windows.Forms.GroupBox
        Me.chkShowRegister = New System.Windows.Forms.CheckBox
        Me.chkShowPurchase = New System.Windows.Forms.CheckBox
        Me.chkShowIntroduction = New System.Windows.Forms.CheckBox
        Me.ChkDisplaySkippedWarning = New System.Windows.Forms.CheckBox
        Me.ChkAutoRefreshWarning = New System.Windows.Forms.CheckBox
        Me.ChkAllOtherValues = New System.Windows.Forms.CheckBox
        Me.chkWrapLabels = New System.Windows.Forms.CheckBox
        Me.TabPagePurchase = New System.Windows.Forms.TabPage
        Me.lblPurchaseTitle = New System.Windows.Forms.Label
        Me.txtPurchaseTest = New System.Windows.Forms.Label
        Me.txtPurchaseLink = New System.Windows.Forms.TextBox
        Me.picPurchaseIcon = New System.Windows.Forms.PictureBox
        Me.TabPageRegister = New System.Windows.Forms.TabPage
        Me.LblUserName = New System.Windows.Forms.Label
        Me.LblCompanyName = New System.Windows.Forms.Label
        Me.LblRegistrationNumber = New System.Windows.Forms.Label
        Me.LblRegistrationInstructions = New System.Windows.Forms.Label
        Me.CmdRegister = New System.Windows.Forms.Button
        Me.TxtRegisteredUserName = New System.Windows.Forms.TextBox
        Me.TxtRegisteredCompany = New System.Windows.Forms.TextBox
        Me.TxtRegisterationNumber = New System.Windows.Forms.TextBox
        Me.TabPageAbout = New System.Windows.Forms.TabPage
        Me.txtWebSite = New System.Windows.Forms.TextBox
        Me.txtSupportEmail = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.Copyright = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.FENDEVEXText_1 = New System.Windows.Forms.Label
        Me.VersionText = New System.Windows.Forms.Label
        Me.AddressText = New System.Windows.Forms.TextBox
        Me.PhoneText = New System.Windows.Forms.TextBox
        Me.SSTab1.SuspendLayout()
        Me.TabPageIntroduction.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageExpression.SuspendLayout()
        Me.FraFormattingStatements.SuspendLayout()
        Me.FraExpression.SuspendLayout()
        Me.FraLabelFields.SuspendLayout()
        Me.TabPageOptions.SuspendLayout()
        Me.FrameToolOptions.SuspendLayout()
        Me.TabPagePurchase.SuspendLayout()
        CType(Me.picPurchaseIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageRegister.SuspendLayout()
        Me.TabPageAbout.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdReset
        '
        Me.CmdReset.BackColor = System.Drawing.Color.Transparent
        Me.CmdReset.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdReset.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdReset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdReset.Location = New System.Drawing.Point(505, 474)
        Me.CmdReset.Name = "CmdReset"
        Me.CmdReset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdReset.Size = New System.Drawing.Size(81, 23)
        Me.CmdReset.TabIndex = 4
        Me.CmdReset.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.CmdReset, "Undo all Changes to Layer's Legend")
        Me.CmdReset.UseVisualStyleBackColor = False
        '
        'CmdApply
        '
        Me.CmdApply.BackColor = System.Drawing.Color.Transparent
        Me.CmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdApply.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdApply.Location = New System.Drawing.Point(417, 474)
        Me.CmdApply.Name = "CmdApply"
        Me.CmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdApply.Size = New System.Drawing.Size(81, 23)
        Me.CmdApply.TabIndex = 3
        Me.CmdApply.Text = "Apply"
        Me.ToolTip1.SetToolTip(Me.CmdApply, "Apply Expression to Layer's Legend")
        Me.CmdApply.UseVisualStyleBackColor = False
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(329, 474)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(81, 23)
        Me.CmdCancel.TabIndex = 2
        Me.CmdCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.CmdCancel, "Close, Exit, Terminate")
        Me.CmdCancel.UseVisualStyleBackColor = False
        '
        'CmdAddFormattingStatement
        '
        Me.CmdAddFormattingStatement.BackColor = System.Drawing.Color.Transparent
        Me.CmdAddFormattingStatement.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdAddFormattingStatement.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAddFormattingStatement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdAddFormattingStatement.Location = New System.Drawing.Point(458, 15)
        Me.CmdAddFormattingStatement.Name = "CmdAddFormattingStatement"
        Me.CmdAddFormattingStatement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAddFormattingStatement.Size = New System.Drawing.Size(81, 23)
        Me.CmdAddFormattingStatement.TabIndex = 21
        Me.CmdAddFormattingStatement.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.CmdAddFormattingStatement, "Add Formatting Statement to Expression")
        Me.CmdAddFormattingStatement.UseVisualStyleBackColor = False
        '
        'CmdSaveQuickPick
        '
        Me.CmdSaveQuickPick.BackColor = System.Drawing.Color.Transparent
        Me.CmdSaveQuickPick.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdSaveQuickPick.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSaveQuickPick.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdSaveQuickPick.Image = CType(resources.GetObject("CmdSaveQuickPick.Image"), System.Drawing.Image)
        Me.CmdSaveQuickPick.Location = New System.Drawing.Point(452, 120)
        Me.CmdSaveQuickPick.Name = "CmdSaveQuickPick"
        Me.CmdSaveQuickPick.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSaveQuickPick.Size = New System.Drawing.Size(25, 23)
        Me.CmdSaveQuickPick.TabIndex = 62
        Me.CmdSaveQuickPick.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.CmdSaveQuickPick, "Save expression as a Quick Pick")
        Me.CmdSaveQuickPick.UseVisualStyleBackColor = False
        '
        'CmdDeleteQuickPick
        '
        Me.CmdDeleteQuickPick.BackColor = System.Drawing.Color.Transparent
        Me.CmdDeleteQuickPick.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdDeleteQuickPick.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDeleteQuickPick.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdDeleteQuickPick.Image = CType(resources.GetObject("CmdDeleteQuickPick.Image"), System.Drawing.Image)
        Me.CmdDeleteQuickPick.Location = New System.Drawing.Point(480, 120)
        Me.CmdDeleteQuickPick.Name = "CmdDeleteQuickPick"
        Me.CmdDeleteQuickPick.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDeleteQuickPick.Size = New System.Drawing.Size(25, 23)
        Me.CmdDeleteQuickPick.TabIndex = 61
        Me.CmdDeleteQuickPick.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.CmdDeleteQuickPick, "Delete current Quick Pick")
        Me.CmdDeleteQuickPick.UseVisualStyleBackColor = False
        '
        'ChkDetailedVerify
        '
        Me.ChkDetailedVerify.BackColor = System.Drawing.Color.Transparent
        Me.ChkDetailedVerify.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDetailedVerify.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDetailedVerify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkDetailedVerify.Location = New System.Drawing.Point(176, 120)
        Me.ChkDetailedVerify.Name = "ChkDetailedVerify"
        Me.ChkDetailedVerify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkDetailedVerify.Size = New System.Drawing.Size(57, 25)
        Me.ChkDetailedVerify.TabIndex = 41
        Me.ChkDetailedVerify.Text = "Detail"
        Me.ToolTip1.SetToolTip(Me.ChkDetailedVerify, "Show detailed verification information")
        Me.ChkDetailedVerify.UseVisualStyleBackColor = False
        '
        'CmdSaveExpression
        '
        Me.CmdSaveExpression.BackColor = System.Drawing.Color.Transparent
        Me.CmdSaveExpression.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdSaveExpression.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSaveExpression.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdSaveExpression.Location = New System.Drawing.Point(16, 120)
        Me.CmdSaveExpression.Name = "CmdSaveExpression"
        Me.CmdSaveExpression.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSaveExpression.Size = New System.Drawing.Size(49, 23)
        Me.CmdSaveExpression.TabIndex = 28
        Me.CmdSaveExpression.Text = "Save..."
        Me.ToolTip1.SetToolTip(Me.CmdSaveExpression, "Save Expression to File")
        Me.CmdSaveExpression.UseVisualStyleBackColor = False
        '
        'CmdLoadExpression
        '
        Me.CmdLoadExpression.BackColor = System.Drawing.Color.Transparent
        Me.CmdLoadExpression.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdLoadExpression.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdLoadExpression.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdLoadExpression.Location = New System.Drawing.Point(68, 120)
        Me.CmdLoadExpression.Name = "CmdLoadExpression"
        Me.CmdLoadExpression.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdLoadExpression.Size = New System.Drawing.Size(49, 23)
        Me.CmdLoadExpression.TabIndex = 27
        Me.CmdLoadExpression.Text = "Load..."
        Me.ToolTip1.SetToolTip(Me.CmdLoadExpression, "Load Expression From File")
        Me.CmdLoadExpression.UseVisualStyleBackColor = False
        '
        'CmdVerifyExpression
        '
        Me.CmdVerifyExpression.BackColor = System.Drawing.Color.Transparent
        Me.CmdVerifyExpression.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdVerifyExpression.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdVerifyExpression.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdVerifyExpression.Location = New System.Drawing.Point(120, 120)
        Me.CmdVerifyExpression.Name = "CmdVerifyExpression"
        Me.CmdVerifyExpression.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdVerifyExpression.Size = New System.Drawing.Size(49, 23)
        Me.CmdVerifyExpression.TabIndex = 26
        Me.CmdVerifyExpression.Text = "Verify"
        Me.ToolTip1.SetToolTip(Me.CmdVerifyExpression, "Verify that Expression is Correct")
        Me.CmdVerifyExpression.UseVisualStyleBackColor = False
        '
        'CmdAddField
        '
        Me.CmdAddField.BackColor = System.Drawing.Color.Transparent
        Me.CmdAddField.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdAddField.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAddField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdAddField.Location = New System.Drawing.Point(16, 120)
        Me.CmdAddField.Name = "CmdAddField"
        Me.CmdAddField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAddField.Size = New System.Drawing.Size(89, 23)
        Me.CmdAddField.TabIndex = 33
        Me.CmdAddField.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.CmdAddField, "Add Selected Field to Expression")
        Me.CmdAddField.UseVisualStyleBackColor = False
        '
        'CmdShowValues
        '
        Me.CmdShowValues.BackColor = System.Drawing.Color.Transparent
        Me.CmdShowValues.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdShowValues.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdShowValues.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdShowValues.Location = New System.Drawing.Point(112, 120)
        Me.CmdShowValues.Name = "CmdShowValues"
        Me.CmdShowValues.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdShowValues.Size = New System.Drawing.Size(89, 23)
        Me.CmdShowValues.TabIndex = 32
        Me.CmdShowValues.Text = "Show Values..."
        Me.ToolTip1.SetToolTip(Me.CmdShowValues, "Show Field Values in Layer's Table")
        Me.CmdShowValues.UseVisualStyleBackColor = False
        '
        'cmdExportQuickPicks
        '
        Me.cmdExportQuickPicks.BackColor = System.Drawing.Color.Transparent
        Me.cmdExportQuickPicks.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExportQuickPicks.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExportQuickPicks.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExportQuickPicks.Location = New System.Drawing.Point(16, 240)
        Me.cmdExportQuickPicks.Name = "cmdExportQuickPicks"
        Me.cmdExportQuickPicks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExportQuickPicks.Size = New System.Drawing.Size(121, 23)
        Me.cmdExportQuickPicks.TabIndex = 63
        Me.cmdExportQuickPicks.Text = "Export Quick Picks..."
        Me.ToolTip1.SetToolTip(Me.cmdExportQuickPicks, "Save all Quick Picks in a text file")
        Me.cmdExportQuickPicks.UseVisualStyleBackColor = False
        '
        'CmdOK
        '
        Me.CmdOK.BackColor = System.Drawing.Color.Transparent
        Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOK.Location = New System.Drawing.Point(242, 474)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(81, 23)
        Me.CmdOK.TabIndex = 5
        Me.CmdOK.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.CmdOK, "Apply Expression to Layer's Legend")
        Me.CmdOK.UseVisualStyleBackColor = False
        '
        'CmdHelp
        '
        Me.CmdHelp.BackColor = System.Drawing.Color.Transparent
        Me.CmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdHelp.Location = New System.Drawing.Point(8, 474)
        Me.CmdHelp.Name = "CmdHelp"
        Me.CmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdHelp.Size = New System.Drawing.Size(81, 23)
        Me.CmdHelp.TabIndex = 1
        Me.CmdHelp.Text = "Help"
        Me.CmdHelp.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.TabPageIntroduction)
        Me.SSTab1.Controls.Add(Me.TabPageExpression)
        Me.SSTab1.Controls.Add(Me.TabPageOptions)
        Me.SSTab1.Controls.Add(Me.TabPagePurchase)
        Me.SSTab1.Controls.Add(Me.TabPageRegister)
        Me.SSTab1.Controls.Add(Me.TabPageAbout)
        Me.SSTab1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(8, 8)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 1
        Me.SSTab1.Size = New System.Drawing.Size(582, 463)
        Me.SSTab1.TabIndex = 0
        '
        'TabPageIntroduction
        '
        Me.TabPageIntroduction.BackColor = System.Drawing.Color.Transparent
        Me.TabPageIntroduction.Controls.Add(Me.Label3)
        Me.TabPageIntroduction.Controls.Add(Me.Label2)
        Me.TabPageIntroduction.Controls.Add(Me.Picture1)
        Me.TabPageIntroduction.Location = New System.Drawing.Point(4, 22)
        Me.TabPageIntroduction.Name = "TabPageIntroduction"
        Me.TabPageIntroduction.Size = New System.Drawing.Size(574, 437)
        Me.TabPageIntroduction.TabIndex = 0
        Me.TabPageIntroduction.Text = "Introduction"
        Me.TabPageIntroduction.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 303)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(553, 124)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 283)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(529, 25)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "EXPRESSON: [USE].First.UCase - [DESCRIPT].First ([ACRES].Sum.Round(0) ac.)"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Image = CType(resources.GetObject("Picture1.Image"), System.Drawing.Image)
        Me.Picture1.Location = New System.Drawing.Point(10, 10)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(409, 263)
        Me.Picture1.TabIndex = 37
        Me.Picture1.TabStop = False
        '
        'TabPageExpression
        '
        Me.TabPageExpression.BackColor = System.Drawing.Color.Transparent
        Me.TabPageExpression.Controls.Add(Me.FraFormattingStatements)
        Me.TabPageExpression.Controls.Add(Me.FraExpression)
        Me.TabPageExpression.Controls.Add(Me.FraLabelFields)
        Me.TabPageExpression.Location = New System.Drawing.Point(4, 22)
        Me.TabPageExpression.Name = "TabPageExpression"
        Me.TabPageExpression.Size = New System.Drawing.Size(574, 437)
        Me.TabPageExpression.TabIndex = 1
        Me.TabPageExpression.Text = "Expression"
        Me.TabPageExpression.UseVisualStyleBackColor = True
        '
        'FraFormattingStatements
        '
        Me.FraFormattingStatements.BackColor = System.Drawing.Color.Transparent
        Me.FraFormattingStatements.Controls.Add(Me.CmbFormattingStatements)
        Me.FraFormattingStatements.Controls.Add(Me.CmdAddFormattingStatement)
        Me.FraFormattingStatements.Controls.Add(Me.LblFormattingStatements)
        Me.FraFormattingStatements.Controls.Add(Me.lblFormatDescription)
        Me.FraFormattingStatements.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraFormattingStatements.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraFormattingStatements.Location = New System.Drawing.Point(10, 175)
        Me.FraFormattingStatements.Name = "FraFormattingStatements"
        Me.FraFormattingStatements.Padding = New System.Windows.Forms.Padding(0)
        Me.FraFormattingStatements.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraFormattingStatements.Size = New System.Drawing.Size(550, 73)
        Me.FraFormattingStatements.TabIndex = 20
        Me.FraFormattingStatements.TabStop = False
        Me.FraFormattingStatements.Text = "Formatting Statements:"
        '
        'CmbFormattingStatements
        '
        Me.CmbFormattingStatements.BackColor = System.Drawing.SystemColors.Window
        Me.CmbFormattingStatements.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbFormattingStatements.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFormattingStatements.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbFormattingStatements.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbFormattingStatements.Location = New System.Drawing.Point(235, 17)
        Me.CmbFormattingStatements.Name = "CmbFormattingStatements"
        Me.CmbFormattingStatements.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbFormattingStatements.Size = New System.Drawing.Size(213, 22)
        Me.CmbFormattingStatements.TabIndex = 22
        '
        'LblFormattingStatements
        '
        Me.LblFormattingStatements.BackColor = System.Drawing.Color.Transparent
        Me.LblFormattingStatements.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblFormattingStatements.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFormattingStatements.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblFormattingStatements.Location = New System.Drawing.Point(16, 19)
        Me.LblFormattingStatements.Name = "LblFormattingStatements"
        Me.LblFormattingStatements.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblFormattingStatements.Size = New System.Drawing.Size(213, 17)
        Me.LblFormattingStatements.TabIndex = 24
        Me.LblFormattingStatements.Text = "Formatting statements modify field values:"
        '
        'lblFormatDescription
        '
        Me.lblFormatDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblFormatDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormatDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormatDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFormatDescription.Location = New System.Drawing.Point(16, 48)
        Me.lblFormatDescription.Name = "lblFormatDescription"
        Me.lblFormatDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFormatDescription.Size = New System.Drawing.Size(523, 17)
        Me.lblFormatDescription.TabIndex = 23
        Me.lblFormatDescription.Text = "Formatting Description"
        '
        'FraExpression
        '
        Me.FraExpression.BackColor = System.Drawing.Color.Transparent
        Me.FraExpression.Controls.Add(Me.CmdSaveQuickPick)
        Me.FraExpression.Controls.Add(Me.CmdDeleteQuickPick)
        Me.FraExpression.Controls.Add(Me.CmbQuickPicks)
        Me.FraExpression.Controls.Add(Me.ChkDetailedVerify)
        Me.FraExpression.Controls.Add(Me.TxtExpression)
        Me.FraExpression.Controls.Add(Me.CmdSaveExpression)
        Me.FraExpression.Controls.Add(Me.CmdLoadExpression)
        Me.FraExpression.Controls.Add(Me.CmdVerifyExpression)
        Me.FraExpression.Controls.Add(Me.Label6)
        Me.FraExpression.Controls.Add(Me.LblExpression)
        Me.FraExpression.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraExpression.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraExpression.Location = New System.Drawing.Point(10, 259)
        Me.FraExpression.Name = "FraExpression"
        Me.FraExpression.Padding = New System.Windows.Forms.Padding(0)
        Me.FraExpression.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraExpression.Size = New System.Drawing.Size(550, 153)
        Me.FraExpression.TabIndex = 25
        Me.FraExpression.TabStop = False
        Me.FraExpression.Text = "Expression:"
        '
        'CmbQuickPicks
        '
        Me.CmbQuickPicks.BackColor = System.Drawing.SystemColors.Window
        Me.CmbQuickPicks.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbQuickPicks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbQuickPicks.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbQuickPicks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbQuickPicks.Location = New System.Drawing.Point(304, 120)
        Me.CmbQuickPicks.Name = "CmbQuickPicks"
        Me.CmbQuickPicks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbQuickPicks.Size = New System.Drawing.Size(145, 22)
        Me.CmbQuickPicks.Sorted = True
        Me.CmbQuickPicks.TabIndex = 59
        '
        'TxtExpression
        '
        Me.TxtExpression.AcceptsReturn = True
        Me.TxtExpression.BackColor = System.Drawing.SystemColors.Window
        Me.TxtExpression.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtExpression.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExpression.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtExpression.Location = New System.Drawing.Point(16, 32)
        Me.TxtExpression.MaxLength = 0
        Me.TxtExpression.Multiline = True
        Me.TxtExpression.Name = "TxtExpression"
        Me.TxtExpression.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtExpression.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtExpression.Size = New System.Drawing.Size(523, 81)
        Me.TxtExpression.TabIndex = 29
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(240, 125)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(65, 17)
        Me.Label6.TabIndex = 60
        Me.Label6.Text = "Quick Picks:"
        '
        'LblExpression
        '
        Me.LblExpression.BackColor = System.Drawing.Color.Transparent
        Me.LblExpression.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblExpression.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExpression.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblExpression.Location = New System.Drawing.Point(16, 16)
        Me.LblExpression.Name = "LblExpression"
        Me.LblExpression.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblExpression.Size = New System.Drawing.Size(489, 17)
        Me.LblExpression.TabIndex = 30
        Me.LblExpression.Text = "Compose an expression by using database fields, formatting statements and other t" & _
            "ext."
        '
        'FraLabelFields
        '
        Me.FraLabelFields.BackColor = System.Drawing.Color.Transparent
        Me.FraLabelFields.Controls.Add(Me.LstLabelFields)
        Me.FraLabelFields.Controls.Add(Me.CmdShowType)
        Me.FraLabelFields.Controls.Add(Me.CmdAddField)
        Me.FraLabelFields.Controls.Add(Me.CmdShowValues)
        Me.FraLabelFields.Controls.Add(Me.LblLabelFields)
        Me.FraLabelFields.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraLabelFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraLabelFields.Location = New System.Drawing.Point(10, 10)
        Me.FraLabelFields.Name = "FraLabelFields"
        Me.FraLabelFields.Padding = New System.Windows.Forms.Padding(0)
        Me.FraLabelFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraLabelFields.Size = New System.Drawing.Size(550, 153)
        Me.FraLabelFields.TabIndex = 31
        Me.FraLabelFields.TabStop = False
        Me.FraLabelFields.Text = "Database Fields:"
        '
        'LstLabelFields
        '
        Me.LstLabelFields.BackColor = System.Drawing.SystemColors.Window
        Me.LstLabelFields.ColumnWidth = 163
        Me.LstLabelFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.LstLabelFields.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstLabelFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LstLabelFields.ItemHeight = 14
        Me.LstLabelFields.Location = New System.Drawing.Point(16, 35)
        Me.LstLabelFields.MultiColumn = True
        Me.LstLabelFields.Name = "LstLabelFields"
        Me.LstLabelFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LstLabelFields.Size = New System.Drawing.Size(523, 74)
        Me.LstLabelFields.TabIndex = 35
        '
        'CmdShowType
        '
        Me.CmdShowType.BackColor = System.Drawing.Color.Transparent
        Me.CmdShowType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdShowType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdShowType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdShowType.Location = New System.Drawing.Point(208, 120)
        Me.CmdShowType.Name = "CmdShowType"
        Me.CmdShowType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdShowType.Size = New System.Drawing.Size(89, 23)
        Me.CmdShowType.TabIndex = 34
        Me.CmdShowType.Text = "Field Info"
        Me.CmdShowType.UseVisualStyleBackColor = False
        '
        'LblLabelFields
        '
        Me.LblLabelFields.BackColor = System.Drawing.Color.Transparent
        Me.LblLabelFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblLabelFields.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLabelFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblLabelFields.Location = New System.Drawing.Point(16, 16)
        Me.LblLabelFields.Name = "LblLabelFields"
        Me.LblLabelFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblLabelFields.Size = New System.Drawing.Size(505, 25)
        Me.LblLabelFields.TabIndex = 36
        Me.LblLabelFields.Text = "Add fields from this list to the expression. ($$VALUE, $$LABEL - A symbol's curren" & _
            "t value and label.)"
        '
        'TabPageOptions
        '
        Me.TabPageOptions.BackColor = System.Drawing.Color.Transparent
        Me.TabPageOptions.Controls.Add(Me.txtWrapLength)
        Me.TabPageOptions.Controls.Add(Me.Label7)
        Me.TabPageOptions.Controls.Add(Me.Label8)
        Me.TabPageOptions.Controls.Add(Me.OptApplyAll)
        Me.TabPageOptions.Controls.Add(Me.OptApplyDefinitionQuery)
        Me.TabPageOptions.Controls.Add(Me.OptApplySelection)
        Me.TabPageOptions.Controls.Add(Me.FrameToolOptions)
        Me.TabPageOptions.Controls.Add(Me.ChkAllOtherValues)
        Me.TabPageOptions.Controls.Add(Me.cmdExportQuickPicks)
        Me.TabPageOptions.Controls.Add(Me.chkWrapLabels)
        Me.TabPageOptions.Location = New System.Drawing.Point(4, 22)
        Me.TabPageOptions.Name = "TabPageOptions"
        Me.TabPageOptions.Size = New System.Drawing.Size(574, 437)
        Me.TabPageOptions.TabIndex = 2
        Me.TabPageOptions.Text = "Options"
        Me.TabPageOptions.UseVisualStyleBackColor = True
        '
        'txtWrapLength
        '
        Me.txtWrapLength.AcceptsReturn = True
        Me.txtWrapLength.BackColor = System.Drawing.SystemColors.Window
        Me.txtWrapLength.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWrapLength.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWrapLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWrapLength.Location = New System.Drawing.Point(182, 124)
        Me.txtWrapLength.MaxLength = 0
        Me.txtWrapLength.Name = "txtWrapLength"
        Me.txtWrapLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWrapLength.Size = New System.Drawing.Size(57, 20)
        Me.txtWrapLength.TabIndex = 65
        Me.txtWrapLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(26, 148)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(523, 17)
        Me.Label7.TabIndex = 66
        Me.Label7.Text = "(labels will appear on multiple lines in Legends and a single line in Table of Co" & _
            "ntents)"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(244, 124)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(67, 17)
        Me.Label8.TabIndex = 67
        Me.Label8.Text = "characters."
        '
        'OptApplyAll
        '
        Me.OptApplyAll.BackColor = System.Drawing.Color.Transparent
        Me.OptApplyAll.Checked = True
        Me.OptApplyAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptApplyAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptApplyAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptApplyAll.Location = New System.Drawing.Point(10, 10)
        Me.OptApplyAll.Name = "OptApplyAll"
        Me.OptApplyAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptApplyAll.Size = New System.Drawing.Size(481, 25)
        Me.OptApplyAll.TabIndex = 42
        Me.OptApplyAll.TabStop = True
        Me.OptApplyAll.Text = "Consider all records in Layer's Data Source when summarizing table."
        Me.OptApplyAll.UseVisualStyleBackColor = False
        '
        'OptApplyDefinitionQuery
        '
        Me.OptApplyDefinitionQuery.BackColor = System.Drawing.Color.Transparent
        Me.OptApplyDefinitionQuery.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptApplyDefinitionQuery.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptApplyDefinitionQuery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptApplyDefinitionQuery.Location = New System.Drawing.Point(10, 36)
        Me.OptApplyDefinitionQuery.Name = "OptApplyDefinitionQuery"
        Me.OptApplyDefinitionQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptApplyDefinitionQuery.Size = New System.Drawing.Size(481, 25)
        Me.OptApplyDefinitionQuery.TabIndex = 43
        Me.OptApplyDefinitionQuery.Text = "Only consider features satisfying Layer's Definition Query when summarizing table" & _
            "."
        Me.OptApplyDefinitionQuery.UseVisualStyleBackColor = False
        '
        'OptApplySelection
        '
        Me.OptApplySelection.BackColor = System.Drawing.Color.Transparent
        Me.OptApplySelection.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptApplySelection.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptApplySelection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptApplySelection.Location = New System.Drawing.Point(10, 60)
        Me.OptApplySelection.Name = "OptApplySelection"
        Me.OptApplySelection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptApplySelection.Size = New System.Drawing.Size(481, 25)
        Me.OptApplySelection.TabIndex = 44
        Me.OptApplySelection.Text = "Only consider Layer's Selected Features when summarizing table."
        Me.OptApplySelection.UseVisualStyleBackColor = False
        '
        'FrameToolOptions
        '
        Me.FrameToolOptions.BackColor = System.Drawing.Color.Transparent
        Me.FrameToolOptions.Controls.Add(Me.chkShowRegister)
        Me.FrameToolOptions.Controls.Add(Me.chkShowPurchase)
        Me.FrameToolOptions.Controls.Add(Me.chkShowIntroduction)
        Me.FrameToolOptions.Controls.Add(Me.ChkDisplaySkippedWarning)
        Me.FrameToolOptions.Controls.Add(Me.ChkAutoRefreshWarning)
        Me.FrameToolOptions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameToolOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameToolOptions.Location = New System.Drawing.Point(16, 272)
        Me.FrameToolOptions.Name = "FrameToolOptions"
        Me.FrameToolOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameToolOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameToolOptions.Size = New System.Drawing.Size(542, 145)
        Me.FrameToolOptions.TabIndex = 51
        Me.FrameToolOptions.TabStop = False
        Me.FrameToolOptions.Text = "Tool Options"
        '
        'chkShowRegister
        '
        Me.chkShowRegister.BackColor = System.Drawing.Color.Transparent
        Me.chkShowRegister.Checked = True
        Me.chkShowRegister.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowRegister.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowRegister.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowRegister.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowRegister.Location = New System.Drawing.Point(16, 112)
        Me.chkShowRegister.Name = "chkShowRegister"
        Me.chkShowRegister.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowRegister.Size = New System.Drawing.Size(400, 25)
        Me.chkShowRegister.TabIndex = 57
        Me.chkShowRegister.Text = "Show Register License tab."
        Me.chkShowRegister.UseVisualStyleBackColor = False
        Me.chkShowRegister.Visible = False
        '
        'chkShowPurchase
        '
        Me.chkShowPurchase.BackColor = System.Drawing.Color.Transparent
        Me.chkShowPurchase.Checked = True
        Me.chkShowPurchase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowPurchase.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowPurchase.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowPurchase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowPurchase.Location = New System.Drawing.Point(16, 88)
        Me.chkShowPurchase.Name = "chkShowPurchase"
        Me.chkShowPurchase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowPurchase.Size = New System.Drawing.Size(400, 25)
        Me.chkShowPurchase.TabIndex = 56
        Me.chkShowPurchase.Text = "Show Purchase A Licensed Copy tab."
        Me.chkShowPurchase.UseVisualStyleBackColor = False
        Me.chkShowPurchase.Visible = False
        '
        'chkShowIntroduction
        '
        Me.chkShowIntroduction.BackColor = System.Drawing.Color.Transparent
        Me.chkShowIntroduction.Checked = True
        Me.chkShowIntroduction.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowIntroduction.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowIntroduction.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowIntroduction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowIntroduction.Location = New System.Drawing.Point(16, 64)
        Me.chkShowIntroduction.Name = "chkShowIntroduction"
        Me.chkShowIntroduction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowIntroduction.Size = New System.Drawing.Size(400, 25)
        Me.chkShowIntroduction.TabIndex = 55
        Me.chkShowIntroduction.Text = "Show Introduction tab."
        Me.chkShowIntroduction.UseVisualStyleBackColor = False
        '
        'ChkDisplaySkippedWarning
        '
        Me.ChkDisplaySkippedWarning.BackColor = System.Drawing.Color.Transparent
        Me.ChkDisplaySkippedWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDisplaySkippedWarning.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDisplaySkippedWarning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkDisplaySkippedWarning.Location = New System.Drawing.Point(16, 40)
        Me.ChkDisplaySkippedWarning.Name = "ChkDisplaySkippedWarning"
        Me.ChkDisplaySkippedWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkDisplaySkippedWarning.Size = New System.Drawing.Size(472, 25)
        Me.ChkDisplaySkippedWarning.TabIndex = 53
        Me.ChkDisplaySkippedWarning.Text = "Display message when some legend items are skipped."
        Me.ChkDisplaySkippedWarning.UseVisualStyleBackColor = False
        '
        'ChkAutoRefreshWarning
        '
        Me.ChkAutoRefreshWarning.BackColor = System.Drawing.Color.Transparent
        Me.ChkAutoRefreshWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAutoRefreshWarning.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAutoRefreshWarning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkAutoRefreshWarning.Location = New System.Drawing.Point(16, 16)
        Me.ChkAutoRefreshWarning.Name = "ChkAutoRefreshWarning"
        Me.ChkAutoRefreshWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkAutoRefreshWarning.Size = New System.Drawing.Size(472, 25)
        Me.ChkAutoRefreshWarning.TabIndex = 52
        Me.ChkAutoRefreshWarning.Text = "Display reminder about labels not being auto-refreshed."
        Me.ChkAutoRefreshWarning.UseVisualStyleBackColor = False
        '
        'ChkAllOtherValues
        '
        Me.ChkAllOtherValues.BackColor = System.Drawing.Color.Transparent
        Me.ChkAllOtherValues.Checked = True
        Me.ChkAllOtherValues.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAllOtherValues.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAllOtherValues.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAllOtherValues.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkAllOtherValues.Location = New System.Drawing.Point(10, 84)
        Me.ChkAllOtherValues.Name = "ChkAllOtherValues"
        Me.ChkAllOtherValues.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkAllOtherValues.Size = New System.Drawing.Size(521, 33)
        Me.ChkAllOtherValues.TabIndex = 58
        Me.ChkAllOtherValues.Text = "On Unique Value legends, also modify the label for ""<all other values>"" (if prese" & _
            "nt)."
        Me.ChkAllOtherValues.UseVisualStyleBackColor = False
        '
        'chkWrapLabels
        '
        Me.chkWrapLabels.BackColor = System.Drawing.Color.Transparent
        Me.chkWrapLabels.Checked = True
        Me.chkWrapLabels.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWrapLabels.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWrapLabels.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWrapLabels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWrapLabels.Location = New System.Drawing.Point(10, 116)
        Me.chkWrapLabels.Name = "chkWrapLabels"
        Me.chkWrapLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWrapLabels.Size = New System.Drawing.Size(174, 33)
        Me.chkWrapLabels.TabIndex = 64
        Me.chkWrapLabels.Text = "Wrap label text if longer than:"
        Me.chkWrapLabels.UseVisualStyleBackColor = False
        '
        'TabPagePurchase
        '
        Me.TabPagePurchase.BackColor = System.Drawing.Color.Transparent
        Me.TabPagePurchase.Controls.Add(Me.lblPurchaseTitle)
        Me.TabPagePurchase.Controls.Add(Me.txtPurchaseTest)
        Me.TabPagePurchase.Controls.Add(Me.txtPurchaseLink)
        Me.TabPagePurchase.Controls.Add(Me.picPurchaseIcon)
        Me.TabPagePurchase.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePurchase.Name = "TabPagePurchase"
        Me.TabPagePurchase.Size = New System.Drawing.Size(574, 437)
        Me.TabPagePurchase.TabIndex = 3
        Me.TabPagePurchase.Text = "Purchase A Licensed Copy"
        Me.TabPagePurchase.UseVisualStyleBackColor = True
        '
        'lblPurchaseTitle
        '
        Me.lblPurchaseTitle.AutoSize = True
        Me.lblPurchaseTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPurchaseTitle.Location = New System.Drawing.Point(49, 17)
        Me.lblPurchaseTitle.Name = "lblPurchaseTitle"
        Me.lblPurchaseTitle.Size = New System.Drawing.Size(231, 19)
        Me.lblPurchaseTitle.TabIndex = 52
        Me.lblPurchaseTitle.Text = "Purchasing A Licensed Copy"
        '
        'txtPurchaseTest
        '
        Me.txtPurchaseTest.Location = New System.Drawing.Point(7, 50)
        Me.txtPurchaseTest.Name = "txtPurchaseTest"
        Me.txtPurchaseTest.Size = New System.Drawing.Size(547, 274)
        Me.txtPurchaseTest.TabIndex = 51
        Me.txtPurchaseTest.Text = resources.GetString("txtPurchaseTest.Text")
        '
        'txtPurchaseLink
        '
        Me.txtPurchaseLink.AcceptsReturn = True
        Me.txtPurchaseLink.BackColor = System.Drawing.SystemColors.Control
        Me.txtPurchaseLink.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPurchaseLink.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPurchaseLink.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPurchaseLink.Location = New System.Drawing.Point(16, 248)
        Me.txtPurchaseLink.MaxLength = 0
        Me.txtPurchaseLink.Name = "txtPurchaseLink"
        Me.txtPurchaseLink.ReadOnly = True
        Me.txtPurchaseLink.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPurchaseLink.Size = New System.Drawing.Size(129, 13)
        Me.txtPurchaseLink.TabIndex = 48
        Me.txtPurchaseLink.Text = "Online Order Page."
        '
        'picPurchaseIcon
        '
        Me.picPurchaseIcon.BackColor = System.Drawing.SystemColors.Control
        Me.picPurchaseIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPurchaseIcon.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPurchaseIcon.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picPurchaseIcon.Image = CType(resources.GetObject("picPurchaseIcon.Image"), System.Drawing.Image)
        Me.picPurchaseIcon.Location = New System.Drawing.Point(10, 10)
        Me.picPurchaseIcon.Name = "picPurchaseIcon"
        Me.picPurchaseIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picPurchaseIcon.Size = New System.Drawing.Size(33, 33)
        Me.picPurchaseIcon.TabIndex = 49
        Me.picPurchaseIcon.TabStop = False
        '
        'TabPageRegister
        '
        Me.TabPageRegister.BackColor = System.Drawing.Color.Transparent
        Me.TabPageRegister.Controls.Add(Me.LblUserName)
        Me.TabPageRegister.Controls.Add(Me.LblCompanyName)
        Me.TabPageRegister.Controls.Add(Me.LblRegistrationNumber)
        Me.TabPageRegister.Controls.Add(Me.LblRegistrationInstructions)
        Me.TabPageRegister.Controls.Add(Me.CmdRegister)
        Me.TabPageRegister.Controls.Add(Me.TxtRegisteredUserName)
        Me.TabPageRegister.Controls.Add(Me.TxtRegisteredCompany)
        Me.TabPageRegister.Controls.Add(Me.TxtRegisterationNumber)
        Me.TabPageRegister.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRegister.Name = "TabPageRegister"
        Me.TabPageRegister.Size = New System.Drawing.Size(574, 437)
        Me.TabPageRegister.TabIndex = 4
        Me.TabPageRegister.Text = "Register License"
        Me.TabPageRegister.UseVisualStyleBackColor = True
        '
        'LblUserName
        '
        Me.LblUserName.BackColor = System.Drawing.Color.Transparent
        Me.LblUserName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblUserName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUserName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblUserName.Location = New System.Drawing.Point(10, 36)
        Me.LblUserName.Name = "LblUserName"
        Me.LblUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblUserName.Size = New System.Drawing.Size(113, 17)
        Me.LblUserName.TabIndex = 16
        Me.LblUserName.Text = "User Name:"
        Me.LblUserName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblCompanyName
        '
        Me.LblCompanyName.BackColor = System.Drawing.Color.Transparent
        Me.LblCompanyName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCompanyName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCompanyName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblCompanyName.Location = New System.Drawing.Point(10, 68)
        Me.LblCompanyName.Name = "LblCompanyName"
        Me.LblCompanyName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCompanyName.Size = New System.Drawing.Size(113, 17)
        Me.LblCompanyName.TabIndex = 17
        Me.LblCompanyName.Text = "Organization Name:"
        Me.LblCompanyName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblRegistrationNumber
        '
        Me.LblRegistrationNumber.BackColor = System.Drawing.Color.Transparent
        Me.LblRegistrationNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblRegistrationNumber.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRegistrationNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblRegistrationNumber.Location = New System.Drawing.Point(10, 100)
        Me.LblRegistrationNumber.Name = "LblRegistrationNumber"
        Me.LblRegistrationNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblRegistrationNumber.Size = New System.Drawing.Size(113, 17)
        Me.LblRegistrationNumber.TabIndex = 18
        Me.LblRegistrationNumber.Text = "Serial Number:"
        Me.LblRegistrationNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblRegistrationInstructions
        '
        Me.LblRegistrationInstructions.BackColor = System.Drawing.Color.Transparent
        Me.LblRegistrationInstructions.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblRegistrationInstructions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRegistrationInstructions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblRegistrationInstructions.Location = New System.Drawing.Point(10, 10)
        Me.LblRegistrationInstructions.Name = "LblRegistrationInstructions"
        Me.LblRegistrationInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblRegistrationInstructions.Size = New System.Drawing.Size(512, 17)
        Me.LblRegistrationInstructions.TabIndex = 19
        Me.LblRegistrationInstructions.Text = "Please enter your registration information exactly as it appears in your license " & _
            "document:"
        '
        'CmdRegister
        '
        Me.CmdRegister.BackColor = System.Drawing.Color.Transparent
        Me.CmdRegister.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdRegister.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdRegister.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdRegister.Location = New System.Drawing.Point(272, 131)
        Me.CmdRegister.Name = "CmdRegister"
        Me.CmdRegister.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdRegister.Size = New System.Drawing.Size(89, 23)
        Me.CmdRegister.TabIndex = 12
        Me.CmdRegister.Text = "Register"
        Me.CmdRegister.UseVisualStyleBackColor = False
        '
        'TxtRegisteredUserName
        '
        Me.TxtRegisteredUserName.AcceptsReturn = True
        Me.TxtRegisteredUserName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtRegisteredUserName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRegisteredUserName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRegisteredUserName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRegisteredUserName.Location = New System.Drawing.Point(128, 36)
        Me.TxtRegisteredUserName.MaxLength = 0
        Me.TxtRegisteredUserName.Name = "TxtRegisteredUserName"
        Me.TxtRegisteredUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRegisteredUserName.Size = New System.Drawing.Size(233, 20)
        Me.TxtRegisteredUserName.TabIndex = 13
        '
        'TxtRegisteredCompany
        '
        Me.TxtRegisteredCompany.AcceptsReturn = True
        Me.TxtRegisteredCompany.BackColor = System.Drawing.SystemColors.Window
        Me.TxtRegisteredCompany.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRegisteredCompany.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRegisteredCompany.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRegisteredCompany.Location = New System.Drawing.Point(128, 68)
        Me.TxtRegisteredCompany.MaxLength = 0
        Me.TxtRegisteredCompany.Name = "TxtRegisteredCompany"
        Me.TxtRegisteredCompany.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRegisteredCompany.Size = New System.Drawing.Size(233, 20)
        Me.TxtRegisteredCompany.TabIndex = 14
        '
        'TxtRegisterationNumber
        '
        Me.TxtRegisterationNumber.AcceptsReturn = True
        Me.TxtRegisterationNumber.BackColor = System.Drawing.SystemColors.Window
        Me.TxtRegisterationNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRegisterationNumber.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRegisterationNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRegisterationNumber.Location = New System.Drawing.Point(128, 100)
        Me.TxtRegisterationNumber.MaxLength = 0
        Me.TxtRegisterationNumber.Name = "TxtRegisterationNumber"
        Me.TxtRegisterationNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRegisterationNumber.Size = New System.Drawing.Size(233, 20)
        Me.TxtRegisterationNumber.TabIndex = 15
        '
        'TabPageAbout
        '
        Me.TabPageAbout.BackColor = System.Drawing.Color.Transparent
        Me.TabPageAbout.Controls.Add(Me.txtWebSite)
        Me.TabPageAbout.Controls.Add(Me.txtSupportEmail)
        Me.TabPageAbout.Controls.Add(Me.Label5)
        Me.TabPageAbout.Controls.Add(Me.Image1)
        Me.TabPageAbout.Controls.Add(Me.Copyright)
        Me.TabPageAbout.Controls.Add(Me.Label1)
        Me.TabPageAbout.Controls.Add(Me.FENDEVEXText_1)
        Me.TabPageAbout.Controls.Add(Me.VersionText)
        Me.TabPageAbout.Controls.Add(Me.AddressText)
        Me.TabPageAbout.Controls.Add(Me.PhoneText)
        Me.TabPageAbout.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAbout.Name = "TabPageAbout"
        Me.TabPageAbout.Size = New System.Drawing.Size(574, 437)
        Me.TabPageAbout.TabIndex = 5
        Me.TabPageAbout.Text = "About"
        Me.TabPageAbout.UseVisualStyleBackColor = True
        '
        'txtWebSite
        '
        Me.txtWebSite.AcceptsReturn = True
        Me.txtWebSite.BackColor = System.Drawing.SystemColors.Control
        Me.txtWebSite.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtWebSite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebSite.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtWebSite.Location = New System.Drawing.Point(163, 150)
        Me.txtWebSite.MaxLength = 0
        Me.txtWebSite.Name = "txtWebSite"
        Me.txtWebSite.ReadOnly = True
        Me.txtWebSite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWebSite.Size = New System.Drawing.Size(129, 13)
        Me.txtWebSite.TabIndex = 45
        Me.txtWebSite.Text = "WWW.SELRINEX.EXAMPLE"
        '
        'txtSupportEmail
        '
        Me.txtSupportEmail.AcceptsReturn = True
        Me.txtSupportEmail.BackColor = System.Drawing.SystemColors.Control
        Me.txtSupportEmail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSupportEmail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSupportEmail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSupportEmail.Location = New System.Drawing.Point(402, 134)
        Me.txtSupportEmail.MaxLength = 0
        Me.txtSupportEmail.Name = "txtSupportEmail"
        Me.txtSupportEmail.ReadOnly = True
        Me.txtSupportEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSupportEmail.Size = New System.Drawing.Size(129, 13)
        Me.txtSupportEmail.TabIndex = 46
        Me.txtSupportEmail.Text = "support@selrinex.example"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(495, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(25, 17)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "TM"
        '
        'Image1
        '
        Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(10, 10)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(141, 158)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 0
        Me.Image1.TabStop = False
        '
        'Copyright
        '
        Me.Copyright.BackColor = System.Drawing.Color.Transparent
        Me.Copyright.Cursor = System.Windows.Forms.Cursors.Default
        Me.Copyright.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copyright.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Copyright.Location = New System.Drawing.Point(157, 66)
        Me.Copyright.Name = "Copyright"
        Me.Copyright.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Copyright.Size = New System.Drawing.Size(353, 25)
        Me.Copyright.TabIndex = 9
        Me.Copyright.Text = "Copyright © 2025 SelriNex Corporation.  All rights reserved."
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(157, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(369, 25)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Advanced Legend Symbol Label Tool"
        '
        'FENDEVEXText_1
        '
        Me.FENDEVEXText_1.BackColor = System.Drawing.Color.Transparent
        Me.FENDEVEXText_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.FENDEVEXText_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FENDEVEXText_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FENDEVEXText_1.Location = New System.Drawing.Point(7, 179)
        Me.FENDEVEXText_1.Name = "FENDEVEXText_1"
        Me.FENDEVEXText_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FENDEVEXText_1.Size = New System.Drawing.Size(564, 126)
        Me.FENDEVEXText_1.TabIndex = 11
        Me.FENDEVEXText_1.Text = resources.GetString("FENDEVEXText_1.Text")
        '
        'VersionText
        '
        Me.VersionText.BackColor = System.Drawing.Color.Transparent
        Me.VersionText.Cursor = System.Windows.Forms.Cursors.Default
        Me.VersionText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.VersionText.Location = New System.Drawing.Point(157, 42)
        Me.VersionText.Name = "VersionText"
        Me.VersionText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VersionText.Size = New System.Drawing.Size(273, 17)
        Me.VersionText.TabIndex = 7
        Me.VersionText.Text = "Version 3.2 For ArcGIS 10.3-10.8"
        '
        'AddressText
        '
        Me.AddressText.AcceptsReturn = True
        Me.AddressText.BackColor = System.Drawing.SystemColors.ControlLight
        Me.AddressText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AddressText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.AddressText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddressText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AddressText.Location = New System.Drawing.Point(157, 106)
        Me.AddressText.MaxLength = 0
        Me.AddressText.Multiline = True
        Me.AddressText.Name = "AddressText"
        Me.AddressText.ReadOnly = True
        Me.AddressText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AddressText.Size = New System.Drawing.Size(193, 62)
        Me.AddressText.TabIndex = 5
        Me.AddressText.Text = "SelriNex Corporation" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "100 Example Street" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sampletown, ST 00000 USA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'PhoneText
        '
        Me.PhoneText.AcceptsReturn = True
        Me.PhoneText.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PhoneText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PhoneText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PhoneText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhoneText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PhoneText.Location = New System.Drawing.Point(356, 106)
        Me.PhoneText.MaxLength = 0
        Me.PhoneText.Multiline = True
        Me.PhoneText.Name = "PhoneText"
        Me.PhoneText.ReadOnly = True
        Me.PhoneText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PhoneText.Size = New System.Drawing.Size(193, 62)
        Me.PhoneText.TabIndex = 6
        Me.PhoneText.Text = "TEL: 555-0100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FAX: 555-0101" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "E-MAIL: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'FrmLegendLabeler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(597, 504)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.CmdReset)
        Me.Controls.Add(Me.CmdApply)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdHelp)
        Me.Controls.Add(Me.SSTab1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLegendLabeler"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Advanced Legend Symbol Label Tool - SelriNex Corporation"
        Me.SSTab1.ResumeLayout(False)
        Me.TabPageIntroduction.ResumeLayout(False)
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageExpression.ResumeLayout(False)
        Me.FraFormattingStatements.ResumeLayout(False)
        Me.FraExpression.ResumeLayout(False)
        Me.FraExpression.PerformLayout()
        Me.FraLabelFields.ResumeLayout(False)
        Me.TabPageOptions.ResumeLayout(False)
        Me.TabPageOptions.PerformLayout()
        Me.FrameToolOptions.ResumeLayout(False)
        Me.TabPagePurchase.ResumeLayout(False)
        Me.TabPagePurchase.PerformLayout()
        CType(Me.picPurchaseIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageRegister.ResumeLayout(False)
        Me.TabPageRegister.PerformLayout()
        Me.TabPageAbout.ResumeLayout(False)
        Me.TabPageAbout.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
