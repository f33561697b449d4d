Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.CalculationMode_combo = New System.Windows.Forms.ComboBox
        Me.CalculationMode_label = New System.Windows.Forms.Label
        Me.OperatingCondition_group = New System.Windows.Forms.GroupBox
        Me.ATEXinfo_but = New System.Windows.Forms.Button
        Me.R407Cinfo_but = New System.Windows.Forms.Button
        Me.StdPower_label = New System.Windows.Forms.Label
        Me.StandardPower2_label = New System.Windows.Forms.Label
        Me.StandardPower_label = New System.Windows.Forms.Label
        Me.Subcooling_combo = New System.Windows.Forms.ComboBox
        Me.SalesManager_text = New System.Windows.Forms.TextBox
        Me.Project_text = New System.Windows.Forms.TextBox
        Me.Customer_text = New System.Windows.Forms.TextBox
        Me.EvaporatorOutlet_label = New System.Windows.Forms.Label
        Me.SalesManager_label = New System.Windows.Forms.Label
        Me.TevaoutUnit_label = New System.Windows.Forms.Label
        Me.Project_label = New System.Windows.Forms.Label
        Me.EvaporatingTemperature_label = New System.Windows.Forms.Label
        Me.EvapTemp_text = New System.Windows.Forms.TextBox
        Me.Customer_label = New System.Windows.Forms.Label
        Me.Tevapout_box = New System.Windows.Forms.TextBox
        Me.CompressorGroup_combo = New System.Windows.Forms.ComboBox
        Me.CondensingTemperature_label = New System.Windows.Forms.Label
        Me.Power_combo = New System.Windows.Forms.ComboBox
        Me.CondTemp_text = New System.Windows.Forms.TextBox
        Me.PowerSupply_label = New System.Windows.Forms.Label
        Me.T1Mode_combo = New System.Windows.Forms.ComboBox
        Me.Calculate_but = New System.Windows.Forms.Button
        Me.StandardOP_check = New System.Windows.Forms.CheckBox
        Me.Compressor_combo = New System.Windows.Forms.ComboBox
        Me.T1_text = New System.Windows.Forms.TextBox
        Me.CompressorName_label = New System.Windows.Forms.Label
        Me.dT3_text = New System.Windows.Forms.TextBox
        Me.Refrigerant_combo = New System.Windows.Forms.ComboBox
        Me.PctUnit_label = New System.Windows.Forms.Label
        Me.Refrigerant_label = New System.Windows.Forms.Label
        Me.SelectionCapacity_label = New System.Windows.Forms.Label
        Me.TEunit_label = New System.Windows.Forms.Label
        Me.QEunit_label = New System.Windows.Forms.Label
        Me.TCunit_label = New System.Windows.Forms.Label
        Me.SelectionCapacity_box = New System.Windows.Forms.TextBox
        Me.SelectionRange_box = New System.Windows.Forms.TextBox
        Me.dT3unit_label = New System.Windows.Forms.Label
        Me.dT1unit_label = New System.Windows.Forms.Label
        Me.SelectionRange_label = New System.Windows.Forms.Label
        Me.OperatingLimitClick_label = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.IDM_FILE = New System.Windows.Forms.MenuItem
        Me.IDM_FILE_NEW = New System.Windows.Forms.MenuItem
        Me.IDM_FILE_OPEN = New System.Windows.Forms.MenuItem
        Me.IDM_FILE_SAVE = New System.Windows.Forms.MenuItem
        Me.IDM_FILE_SAVEAS = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.IDM_FILE_PRINT = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.IDM_FILE_EXIT = New System.Windows.Forms.MenuItem
        Me.IDM_HELP = New System.Windows.Forms.MenuItem
        Me.IDM_TOOLS_OPTIONS = New System.Windows.Forms.MenuItem
        Me.IDM_HELP_ABOUT = New System.Windows.Forms.MenuItem
        Me.IDM_HELP_UPDATE_DB = New System.Windows.Forms.MenuItem
        Me.IDM_QUESTION = New System.Windows.Forms.MenuItem
        Me.Result_tree = New System.Windows.Forms.TreeView
        Me.Detail_grid = New System.Windows.Forms.DataGridView
        Me.CompressorSize_but = New System.Windows.Forms.Button
        Me.CompressorAccessories_but = New System.Windows.Forms.Button
        Me.ASERCOM_pic = New System.Windows.Forms.PictureBox
        Me.OperatingLimitsLegend_pic = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.OperatingLimits_pic = New System.Windows.Forms.PictureBox
        Me.OperatingCondition_group.SuspendLayout()
        CType(Me.Detail_grid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ASERCOM_pic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OperatingLimitsLegend_pic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OperatingLimits_pic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CalculationMode_combo
        '
        Me.CalculationMode_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CalculationMode_combo.FormattingEnabled = True
        Me.CalculationMode_combo.Location = New System.Drawing.Point(210, 124)
        Me.CalculationMode_combo.Name = "CalculationMode_combo"
        Me.CalculationMode_combo.Size = New System.Drawing.Size(166, 21)
        Me.CalculationMode_combo.TabIndex = 7
        '
        'CalculationMode_label
        '
        Me.CalculationMode_label.AutoSize = True
        Me.CalculationMode_label.Location = New System.Drawing.Point(15, 127)
        Me.CalculationMode_label.Name = "CalculationMode_label"
        Me.CalculationMode_label.Size = New System.Drawing.Size(88, 13)
        Me.CalculationMode_label.TabIndex = 6
        Me.CalculationMode_label.Text = "Calculation mode"
        '
        'OperatingCondition_group
        '
        Me.OperatingCondition_group.BackColor = System.Drawing.Color.Transparent
        Me.OperatingCondition_group.Controls.Add(Me.ATEXinfo_but)
        Me.OperatingCondition_group.Controls.Add(Me.R407Cinfo_but)
        Me.OperatingCondition_group.Controls.Add(Me.StdPower_label)
        Me.OperatingCondition_group.Controls.Add(Me.StandardPower2_label)
        Me.OperatingCondition_group.Controls.Add(Me.StandardPower_label)
        Me.OperatingCondition_group.Controls.Add(Me.Subcooling_combo)
        Me.OperatingCondition_group.Controls.Add(Me.SalesManager_text)
        Me.OperatingCondition_group.Controls.Add(Me.Project_text)
        Me.OperatingCondition_group.Controls.Add(Me.Customer_text)
        Me.OperatingCondition_group.Controls.Add(Me.EvaporatorOutlet_label)
        Me.OperatingCondition_group.Controls.Add(Me.SalesManager_label)
        Me.OperatingCondition_group.Controls.Add(Me.CalculationMode_label)
        Me.OperatingCondition_group.Controls.Add(Me.TevaoutUnit_label)
        Me.OperatingCondition_group.Controls.Add(Me.CalculationMode_combo)
        Me.OperatingCondition_group.Controls.Add(Me.Project_label)
        Me.OperatingCondition_group.Controls.Add(Me.EvaporatingTemperature_label)
        Me.OperatingCondition_group.Controls.Add(Me.EvapTemp_text)
        Me.OperatingCondition_group.Controls.Add(Me.Customer_label)
        Me.OperatingCondition_group.Controls.Add(Me.Tevapout_box)
        Me.OperatingCondition_group.Controls.Add(Me.CompressorGroup_combo)
        Me.OperatingCondition_group.Controls.Add(Me.CondensingTemperature_label)
        Me.OperatingCondition_group.Controls.Add(Me.Power_combo)
        Me.OperatingCondition_group.Controls.Add(Me.CondTemp_text)
        Me.OperatingCondition_group.Controls.Add(Me.PowerSupply_label)
        Me.OperatingCondition_group.Controls.Add(Me.T1Mode_combo)
        Me.OperatingCondition_group.Controls.Add(Me.Calculate_but)
        Me.OperatingCondition_group.Controls.Add(Me.StandardOP_check)
        Me.OperatingCondition_group.Controls.Add(Me.Compressor_combo)
        Me.OperatingCondition_group.Controls.Add(Me.T1_text)
        Me.OperatingCondition_group.Controls.Add(Me.CompressorName_label)
        Me.OperatingCondition_group.Controls.Add(Me.dT3_text)
        Me.OperatingCondition_group.Controls.Add(Me.Refrigerant_combo)
        Me.OperatingCondition_group.Controls.Add(Me.PctUnit_label)
        Me.OperatingCondition_group.Controls.Add(Me.Refrigerant_label)
        Me.OperatingCondition_group.Controls.Add(Me.SelectionCapacity_label)
        Me.OperatingCondition_group.Controls.Add(Me.TEunit_label)
        Me.OperatingCondition_group.Controls.Add(Me.QEunit_label)
        Me.OperatingCondition_group.Controls.Add(Me.TCunit_label)
        Me.OperatingCondition_group.Controls.Add(Me.SelectionCapacity_box)
        Me.OperatingCondition_group.Controls.Add(Me.SelectionRange_box)
        Me.OperatingCondition_group.Controls.Add(Me.dT3unit_label)
        Me.OperatingCondition_group.Controls.Add(Me.dT1unit_label)
        Me.OperatingCondition_group.Controls.Add(Me.SelectionRange_label)
        Me.OperatingCondition_group.Location = New System.Drawing.Point(12, 12)
        Me.OperatingCondition_group.Name = "OperatingCondition_group"
        Me.OperatingCondition_group.Size = New System.Drawing.Size(382, 577)
        Me.OperatingCondition_group.TabIndex = 0
        Me.OperatingCondition_group.TabStop = False
        Me.OperatingCondition_group.Text = "Operating conditions"
        '
        'ATEXinfo_but
        '
        Me.ATEXinfo_but.Location = New System.Drawing.Point(18, 519)
        Me.ATEXinfo_but.Name = "ATEXinfo_but"
        Me.ATEXinfo_but.Size = New System.Drawing.Size(207, 23)
        Me.ATEXinfo_but.TabIndex = 46
        Me.ATEXinfo_but.Text = "ATEX info"
        Me.ATEXinfo_but.UseVisualStyleBackColor = True
        '
        'R407Cinfo_but
        '
        Me.R407Cinfo_but.Location = New System.Drawing.Point(18, 548)
        Me.R407Cinfo_but.Name = "R407Cinfo_but"
        Me.R407Cinfo_but.Size = New System.Drawing.Size(207, 23)
        Me.R407Cinfo_but.TabIndex = 45
        Me.R407Cinfo_but.Text = "R407C info"
        Me.R407Cinfo_but.UseVisualStyleBackColor = True
        '
        'StdPower_label
        '
        Me.StdPower_label.AutoSize = True
        Me.StdPower_label.Location = New System.Drawing.Point(16, 240)
        Me.StdPower_label.Name = "StdPower_label"
        Me.StdPower_label.Size = New System.Drawing.Size(50, 13)
        Me.StdPower_label.TabIndex = 44
        Me.StdPower_label.Text = "Standard"
        '
        'StandardPower2_label
        '
        Me.StandardPower2_label.AutoSize = True
        Me.StandardPower2_label.Location = New System.Drawing.Point(161, 253)
        Me.StandardPower2_label.Name = "StandardPower2_label"
        Me.StandardPower2_label.Size = New System.Drawing.Size(18, 13)
        Me.StandardPower2_label.TabIndex = 43
        Me.StandardPower2_label.Text = "txt"
        '
        'StandardPower_label
        '
        Me.StandardPower_label.AutoSize = True
        Me.StandardPower_label.Location = New System.Drawing.Point(161, 240)
        Me.StandardPower_label.Name = "StandardPower_label"
        Me.StandardPower_label.Size = New System.Drawing.Size(18, 13)
        Me.StandardPower_label.TabIndex = 42
        Me.StandardPower_label.Text = "txt"
        '
        'Subcooling_combo
        '
        Me.Subcooling_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Subcooling_combo.FormattingEnabled = True
        Me.Subcooling_combo.Location = New System.Drawing.Point(18, 422)
        Me.Subcooling_combo.Name = "Subcooling_combo"
        Me.Subcooling_combo.Size = New System.Drawing.Size(174, 21)
        Me.Subcooling_combo.TabIndex = 27
        '
        'SalesManager_text
        '
        Me.SalesManager_text.Location = New System.Drawing.Point(210, 78)
        Me.SalesManager_text.Name = "SalesManager_text"
        Me.SalesManager_text.Size = New System.Drawing.Size(166, 20)
        Me.SalesManager_text.TabIndex = 5
        '
        'Project_text
        '
        Me.Project_text.Location = New System.Drawing.Point(210, 46)
        Me.Project_text.Name = "Project_text"
        Me.Project_text.Size = New System.Drawing.Size(166, 20)
        Me.Project_text.TabIndex = 3
        '
        'Customer_text
        '
        Me.Customer_text.Location = New System.Drawing.Point(210, 19)
        Me.Customer_text.Name = "Customer_text"
        Me.Customer_text.Size = New System.Drawing.Size(166, 20)
        Me.Customer_text.TabIndex = 1
        '
        'EvaporatorOutlet_label
        '
        Me.EvaporatorOutlet_label.AutoSize = True
        Me.EvaporatorOutlet_label.Location = New System.Drawing.Point(16, 399)
        Me.EvaporatorOutlet_label.Name = "EvaporatorOutlet_label"
        Me.EvaporatorOutlet_label.Size = New System.Drawing.Size(147, 13)
        Me.EvaporatorOutlet_label.TabIndex = 24
        Me.EvaporatorOutlet_label.Text = "Evaporator outlet temperature"
        '
        'SalesManager_label
        '
        Me.SalesManager_label.AutoSize = True
        Me.SalesManager_label.Location = New System.Drawing.Point(15, 81)
        Me.SalesManager_label.Name = "SalesManager_label"
        Me.SalesManager_label.Size = New System.Drawing.Size(78, 13)
        Me.SalesManager_label.TabIndex = 4
        Me.SalesManager_label.Text = "Sales Manager"
        '
        'TevaoutUnit_label
        '
        Me.TevaoutUnit_label.AutoSize = True
        Me.TevaoutUnit_label.Location = New System.Drawing.Point(358, 399)
        Me.TevaoutUnit_label.Name = "TevaoutUnit_label"
        Me.TevaoutUnit_label.Size = New System.Drawing.Size(18, 13)
        Me.TevaoutUnit_label.TabIndex = 26
        Me.TevaoutUnit_label.Text = "°C"
        '
        'Project_label
        '
        Me.Project_label.AutoSize = True
        Me.Project_label.Location = New System.Drawing.Point(15, 49)
        Me.Project_label.Name = "Project_label"
        Me.Project_label.Size = New System.Drawing.Size(40, 13)
        Me.Project_label.TabIndex = 2
        Me.Project_label.Text = "Project"
        '
        'EvaporatingTemperature_label
        '
        Me.EvaporatingTemperature_label.AutoSize = True
        Me.EvaporatingTemperature_label.Location = New System.Drawing.Point(15, 286)
        Me.EvaporatingTemperature_label.Name = "EvaporatingTemperature_label"
        Me.EvaporatingTemperature_label.Size = New System.Drawing.Size(123, 13)
        Me.EvaporatingTemperature_label.TabIndex = 10
        Me.EvaporatingTemperature_label.Text = "Evaporating temperature"
        '
        'EvapTemp_text
        '
        Me.EvapTemp_text.Location = New System.Drawing.Point(287, 278)
        Me.EvapTemp_text.Name = "EvapTemp_text"
        Me.EvapTemp_text.Size = New System.Drawing.Size(70, 20)
        Me.EvapTemp_text.TabIndex = 13
        '
        'Customer_label
        '
        Me.Customer_label.AutoSize = True
        Me.Customer_label.Location = New System.Drawing.Point(15, 22)
        Me.Customer_label.Name = "Customer_label"
        Me.Customer_label.Size = New System.Drawing.Size(51, 13)
        Me.Customer_label.TabIndex = 0
        Me.Customer_label.Text = "Customer"
        '
        'Tevapout_box
        '
        Me.Tevapout_box.Location = New System.Drawing.Point(287, 396)
        Me.Tevapout_box.Name = "Tevapout_box"
        Me.Tevapout_box.Size = New System.Drawing.Size(70, 20)
        Me.Tevapout_box.TabIndex = 25
        '
        'CompressorGroup_combo
        '
        Me.CompressorGroup_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CompressorGroup_combo.FormattingEnabled = True
        Me.CompressorGroup_combo.Location = New System.Drawing.Point(222, 189)
        Me.CompressorGroup_combo.Name = "CompressorGroup_combo"
        Me.CompressorGroup_combo.Size = New System.Drawing.Size(59, 21)
        Me.CompressorGroup_combo.TabIndex = 37
        '
        'CondensingTemperature_label
        '
        Me.CondensingTemperature_label.AutoSize = True
        Me.CondensingTemperature_label.Location = New System.Drawing.Point(15, 312)
        Me.CondensingTemperature_label.Name = "CondensingTemperature_label"
        Me.CondensingTemperature_label.Size = New System.Drawing.Size(122, 13)
        Me.CondensingTemperature_label.TabIndex = 16
        Me.CondensingTemperature_label.Text = "Condensing temperature"
        '
        'Power_combo
        '
        Me.Power_combo.FormattingEnabled = True
        Me.Power_combo.Location = New System.Drawing.Point(222, 216)
        Me.Power_combo.Name = "Power_combo"
        Me.Power_combo.Size = New System.Drawing.Size(154, 21)
        Me.Power_combo.TabIndex = 40
        '
        'CondTemp_text
        '
        Me.CondTemp_text.Location = New System.Drawing.Point(287, 304)
        Me.CondTemp_text.Name = "CondTemp_text"
        Me.CondTemp_text.Size = New System.Drawing.Size(70, 20)
        Me.CondTemp_text.TabIndex = 17
        '
        'PowerSupply_label
        '
        Me.PowerSupply_label.AutoSize = True
        Me.PowerSupply_label.Location = New System.Drawing.Point(15, 219)
        Me.PowerSupply_label.Name = "PowerSupply_label"
        Me.PowerSupply_label.Size = New System.Drawing.Size(70, 13)
        Me.PowerSupply_label.TabIndex = 39
        Me.PowerSupply_label.Text = "Power supply"
        '
        'T1Mode_combo
        '
        Me.T1Mode_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.T1Mode_combo.FormattingEnabled = True
        Me.T1Mode_combo.Location = New System.Drawing.Point(18, 368)
        Me.T1Mode_combo.Name = "T1Mode_combo"
        Me.T1Mode_combo.Size = New System.Drawing.Size(174, 21)
        Me.T1Mode_combo.TabIndex = 21
        '
        'Calculate_but
        '
        Me.Calculate_but.Location = New System.Drawing.Point(297, 548)
        Me.Calculate_but.Name = "Calculate_but"
        Me.Calculate_but.Size = New System.Drawing.Size(75, 23)
        Me.Calculate_but.TabIndex = 41
        Me.Calculate_but.Text = "Calculate"
        Me.Calculate_but.UseVisualStyleBackColor = True
        '
        'StandardOP_check
        '
        Me.StandardOP_check.AutoSize = True
        Me.StandardOP_check.Location = New System.Drawing.Point(18, 337)
        Me.StandardOP_check.Name = "StandardOP_check"
        Me.StandardOP_check.Size = New System.Drawing.Size(170, 17)
        Me.StandardOP_check.TabIndex = 20
        Me.StandardOP_check.Text = "Standard Operating Conditions"
        Me.StandardOP_check.UseVisualStyleBackColor = True
        '
        'Compressor_combo
        '
        Me.Compressor_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Compressor_combo.FormattingEnabled = True
        Me.Compressor_combo.Location = New System.Drawing.Point(287, 189)
        Me.Compressor_combo.Name = "Compressor_combo"
        Me.Compressor_combo.Size = New System.Drawing.Size(89, 21)
        Me.Compressor_combo.TabIndex = 38
        '
        'T1_text
        '
        Me.T1_text.Location = New System.Drawing.Point(287, 368)
        Me.T1_text.Name = "T1_text"
        Me.T1_text.Size = New System.Drawing.Size(70, 20)
        Me.T1_text.TabIndex = 22
        '
        'CompressorName_label
        '
        Me.CompressorName_label.AutoSize = True
        Me.CompressorName_label.Location = New System.Drawing.Point(15, 192)
        Me.CompressorName_label.Name = "CompressorName_label"
        Me.CompressorName_label.Size = New System.Drawing.Size(62, 13)
        Me.CompressorName_label.TabIndex = 36
        Me.CompressorName_label.Text = "Compressor"
        '
        'dT3_text
        '
        Me.dT3_text.Location = New System.Drawing.Point(287, 422)
        Me.dT3_text.Name = "dT3_text"
        Me.dT3_text.Size = New System.Drawing.Size(70, 20)
        Me.dT3_text.TabIndex = 28
        '
        'Refrigerant_combo
        '
        Me.Refrigerant_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Refrigerant_combo.FormattingEnabled = True
        Me.Refrigerant_combo.Location = New System.Drawing.Point(287, 151)
        Me.Refrigerant_combo.Name = "Refrigerant_combo"
        Me.Refrigerant_combo.Size = New System.Drawing.Size(89, 21)
        Me.Refrigerant_combo.TabIndex = 9
        '
        'PctUnit_label
        '
        Me.PctUnit_label.AutoSize = True
        Me.PctUnit_label.Location = New System.Drawing.Point(357, 477)
        Me.PctUnit_label.Name = "PctUnit_label"
        Me.PctUnit_label.Size = New System.Drawing.Size(15, 13)
        Me.PctUnit_label.TabIndex = 35
        Me.PctUnit_label.Text = "%"
        '
        'Refrigerant_label
        '
        Me.Refrigerant_label.AutoSize = True
        Me.Refrigerant_label.Location = New System.Drawing.Point(15, 154)
        Me.Refrigerant_label.Name = "Refrigerant_label"
        Me.Refrigerant_label.Size = New System.Drawing.Size(59, 13)
        Me.Refrigerant_label.TabIndex = 8
        Me.Refrigerant_label.Text = "Refrigerant"
        '
        'SelectionCapacity_label
        '
        Me.SelectionCapacity_label.AutoSize = True
        Me.SelectionCapacity_label.Location = New System.Drawing.Point(15, 451)
        Me.SelectionCapacity_label.Name = "SelectionCapacity_label"
        Me.SelectionCapacity_label.Size = New System.Drawing.Size(94, 13)
        Me.SelectionCapacity_label.TabIndex = 30
        Me.SelectionCapacity_label.Text = "Selection capacity"
        '
        'TEunit_label
        '
        Me.TEunit_label.AutoSize = True
        Me.TEunit_label.Location = New System.Drawing.Point(358, 286)
        Me.TEunit_label.Name = "TEunit_label"
        Me.TEunit_label.Size = New System.Drawing.Size(18, 13)
        Me.TEunit_label.TabIndex = 15
        Me.TEunit_label.Text = "°C"
        '
        'QEunit_label
        '
        Me.QEunit_label.AutoSize = True
        Me.QEunit_label.Location = New System.Drawing.Point(357, 451)
        Me.QEunit_label.Name = "QEunit_label"
        Me.QEunit_label.Size = New System.Drawing.Size(24, 13)
        Me.QEunit_label.TabIndex = 32
        Me.QEunit_label.Text = "kW"
        '
        'TCunit_label
        '
        Me.TCunit_label.AutoSize = True
        Me.TCunit_label.Location = New System.Drawing.Point(358, 312)
        Me.TCunit_label.Name = "TCunit_label"
        Me.TCunit_label.Size = New System.Drawing.Size(18, 13)
        Me.TCunit_label.TabIndex = 19
        Me.TCunit_label.Text = "°C"
        '
        'SelectionCapacity_box
        '
        Me.SelectionCapacity_box.Location = New System.Drawing.Point(287, 448)
        Me.SelectionCapacity_box.Name = "SelectionCapacity_box"
        Me.SelectionCapacity_box.Size = New System.Drawing.Size(70, 20)
        Me.SelectionCapacity_box.TabIndex = 31
        '
        'SelectionRange_box
        '
        Me.SelectionRange_box.Location = New System.Drawing.Point(287, 474)
        Me.SelectionRange_box.Name = "SelectionRange_box"
        Me.SelectionRange_box.Size = New System.Drawing.Size(70, 20)
        Me.SelectionRange_box.TabIndex = 34
        '
        'dT3unit_label
        '
        Me.dT3unit_label.AutoSize = True
        Me.dT3unit_label.Location = New System.Drawing.Point(358, 425)
        Me.dT3unit_label.Name = "dT3unit_label"
        Me.dT3unit_label.Size = New System.Drawing.Size(14, 13)
        Me.dT3unit_label.TabIndex = 29
        Me.dT3unit_label.Text = "K"
        '
        'dT1unit_label
        '
        Me.dT1unit_label.AutoSize = True
        Me.dT1unit_label.Location = New System.Drawing.Point(357, 371)
        Me.dT1unit_label.Name = "dT1unit_label"
        Me.dT1unit_label.Size = New System.Drawing.Size(18, 13)
        Me.dT1unit_label.TabIndex = 23
        Me.dT1unit_label.Text = "°C"
        '
        'SelectionRange_label
        '
        Me.SelectionRange_label.AutoSize = True
        Me.SelectionRange_label.Location = New System.Drawing.Point(15, 477)
        Me.SelectionRange_label.Name = "SelectionRange_label"
        Me.SelectionRange_label.Size = New System.Drawing.Size(81, 13)
        Me.SelectionRange_label.TabIndex = 33
        Me.SelectionRange_label.Text = "Selection range"
        '
        'OperatingLimitClick_label
        '
        Me.OperatingLimitClick_label.AutoSize = True
        Me.OperatingLimitClick_label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OperatingLimitClick_label.Location = New System.Drawing.Point(661, 409)
        Me.OperatingLimitClick_label.Name = "OperatingLimitClick_label"
        Me.OperatingLimitClick_label.Size = New System.Drawing.Size(175, 13)
        Me.OperatingLimitClick_label.TabIndex = 2
        Me.OperatingLimitClick_label.Text = "Double click to show larger diagram"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.IDM_FILE, Me.IDM_HELP, Me.IDM_QUESTION})
        '
        'IDM_FILE
        '
        Me.IDM_FILE.Index = 0
        Me.IDM_FILE.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.IDM_FILE_NEW, Me.IDM_FILE_OPEN, Me.IDM_FILE_SAVE, Me.IDM_FILE_SAVEAS, Me.MenuItem1, Me.IDM_FILE_PRINT, Me.MenuItem2, Me.IDM_FILE_EXIT})
        Me.IDM_FILE.Tag = "IDM_FILE"
        Me.IDM_FILE.Text = "Files"
        '
        'IDM_FILE_NEW
        '
        Me.IDM_FILE_NEW.Index = 0
        Me.IDM_FILE_NEW.Tag = "IDM_FILE_NEW"
        Me.IDM_FILE_NEW.Text = "New"
        '
        'IDM_FILE_OPEN
        '
        Me.IDM_FILE_OPEN.Index = 1
        Me.IDM_FILE_OPEN.Tag = "IDM_FILE_OPEN"
        Me.IDM_FILE_OPEN.Text = "Open"
        '
        'IDM_FILE_SAVE
        '
        Me.IDM_FILE_SAVE.Index = 2
        Me.IDM_FILE_SAVE.Tag = "IDM_FILE_SAVE"
        Me.IDM_FILE_SAVE.Text = "Save"
        '
        'IDM_FILE_SAVEAS
        '
        Me.IDM_FILE_SAVEAS.Index = 3
        Me.IDM_FILE_SAVEAS.Tag = "IDM_FILE_SAVEAS"
        Me.IDM_FILE_SAVEAS.Text = "Save As..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 4
        Me.MenuItem1.Text = "-"
        '
        'IDM_FILE_PRINT
        '
        Me.IDM_FILE_PRINT.Index = 5
        Me.IDM_FILE_PRINT.Tag = "IDM_FILE_PRINT"
        Me.IDM_FILE_PRINT.Text = "Print"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 6
        Me.MenuItem2.Text = "-"
        '
        'IDM_FILE_EXIT
        '
        Me.IDM_FILE_EXIT.Index = 7
        Me.IDM_FILE_EXIT.Tag = "IDM_FILE_EXIT"
        Me.IDM_FILE_EXIT.Text = "Exit"
        '
        'IDM_HELP
        '
        Me.IDM_HELP.Index = 1
        Me.IDM_HELP.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.IDM_TOOLS_OPTIONS, Me.IDM_HELP_ABOUT, Me.IDM_HELP_UPDATE_DB})
        Me.IDM_HELP.Tag = "IDM_HELP"
        Me.IDM_HELP.Text = "Help"
        '
        'IDM_TOOLS_OPTIONS
        '
        Me.IDM_TOOLS_OPTIONS.Index = 0
        Me.IDM_TOOLS_OPTIONS.Tag = "IDM_TOOLS_OPTIONS"
        Me.IDM_TOOLS_OPTIONS.Text = "Options"
        '
        'IDM_HELP_ABOUT
        '
        Me.IDM_HELP_ABOUT.Index = 1
        Me.IDM_HELP_ABOUT.Tag = "IDM_HELP_ABOUT"
        Me.IDM_HELP_ABOUT.Text = "About LanriZa"
        '
        'IDM_HELP_UPDATE_DB
        '
        Me.IDM_HELP_UPDATE_DB.Index = 2
        Me.IDM_HELP_UPDATE_DB.Text = "Update Database"
        '
        'IDM_QUESTION
        '
        Me.IDM_QUESTION.Index = 2
        Me.IDM_QUESTION.Tag = "IDM_QUESTION"
        Me.IDM_QUESTION.Text = "?"
        '
        'Result_tree
        '
        Me.Result_tree.HideSelection = False
        Me.Result_tree.Location = New System.Drawing.Point(400, 12)
        Me.Result_tree.Name = "Result_tree"
        Me.Result_tree.Size = New System.Drawing.Size(255, 268)
        Me.Result_tree.TabIndex = 1
        '
        'Detail_grid
        '
        Me.Detail_grid.AllowUserToAddRows = False
        Me.Detail_grid.AllowUserToDeleteRows = False
        Me.Detail_grid.AllowUserToResizeRows = False
        Me.Detail_grid.BackgroundColor = System.Drawing.Color.White
        Me.Detail_grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Detail_grid.ColumnHeadersVisible = False
        Me.Detail_grid.Location = New System.Drawing.Point(400, 287)
        Me.Detail_grid.Name = "Detail_grid"
        Me.Detail_grid.ReadOnly = True
        Me.Detail_grid.RowHeadersVisible = False
        Me.Detail_grid.Size = New System.Drawing.Size(255, 303)
        Me.Detail_grid.TabIndex = 3
        '
        'CompressorSize_but
        '
        Me.CompressorSize_but.Location = New System.Drawing.Point(400, 596)
        Me.CompressorSize_but.Name = "CompressorSize_but"
        Me.CompressorSize_but.Size = New System.Drawing.Size(255, 23)
        Me.CompressorSize_but.TabIndex = 5
        Me.CompressorSize_but.Text = "Compressor size and connections"
        Me.CompressorSize_but.UseVisualStyleBackColor = True
        '
        'CompressorAccessories_but
        '
        Me.CompressorAccessories_but.Location = New System.Drawing.Point(661, 596)
        Me.CompressorAccessories_but.Name = "CompressorAccessories_but"
        Me.CompressorAccessories_but.Size = New System.Drawing.Size(255, 23)
        Me.CompressorAccessories_but.TabIndex = 8
        Me.CompressorAccessories_but.Text = "Compressor accessories"
        Me.CompressorAccessories_but.UseVisualStyleBackColor = True
        '
        'ASERCOM_pic
        '
        Me.ASERCOM_pic.Location = New System.Drawing.Point(554, 483)
        Me.ASERCOM_pic.Name = "ASERCOM_pic"
        Me.ASERCOM_pic.Size = New System.Drawing.Size(100, 106)
        Me.ASERCOM_pic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ASERCOM_pic.TabIndex = 11
        Me.ASERCOM_pic.TabStop = False
        '
        'OperatingLimitsLegend_pic
        '
        Me.OperatingLimitsLegend_pic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OperatingLimitsLegend_pic.Location = New System.Drawing.Point(664, 286)
        Me.OperatingLimitsLegend_pic.Name = "OperatingLimitsLegend_pic"
        Me.OperatingLimitsLegend_pic.Size = New System.Drawing.Size(301, 120)
        Me.OperatingLimitsLegend_pic.TabIndex = 10
        Me.OperatingLimitsLegend_pic.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.A
        Me.PictureBox1.Location = New System.Drawing.Point(681, 425)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(267, 165)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'OperatingLimits_pic
        '
        Me.OperatingLimits_pic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OperatingLimits_pic.Location = New System.Drawing.Point(661, 12)
        Me.OperatingLimits_pic.Name = "OperatingLimits_pic"
        Me.OperatingLimits_pic.Size = New System.Drawing.Size(301, 268)
        Me.OperatingLimits_pic.TabIndex = 7
        Me.OperatingLimits_pic.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(971, 625)
        Me.Controls.Add(Me.ASERCOM_pic)
        Me.Controls.Add(Me.OperatingLimitsLegend_pic)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CompressorAccessories_but)
        Me.Controls.Add(Me.CompressorSize_but)
        Me.Controls.Add(Me.Detail_grid)
        Me.Controls.Add(Me.OperatingLimitClick_label)
        Me.Controls.Add(Me.OperatingCondition_group)
        Me.Controls.Add(Me.Result_tree)
        Me.Controls.Add(Me.OperatingLimits_pic)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LanriZa"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.OperatingCondition_group.ResumeLayout(False)
        Me.OperatingCondition_group.PerformLayout()
        CType(Me.Detail_grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ASERCOM_pic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OperatingLimitsLegend_pic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OperatingLimits_pic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
