<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Options_frm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ProgramUnitSystem_label = New System.Windows.Forms.Label()
        Me.UnitSystem_group = New System.Windows.Forms.GroupBox()
        Me.PrintOutUnitSystem_combo = New System.Windows.Forms.ComboBox()
        Me.ProgramUnitSystem_combo = New System.Windows.Forms.ComboBox()
        Me.PrintOutUnitSystem_label = New System.Windows.Forms.Label()
        Me.Language_group = New System.Windows.Forms.GroupBox()
        Me.PrintOutLanguage_combo = New System.Windows.Forms.ComboBox()
        Me.ProgramLanguage_combo = New System.Windows.Forms.ComboBox()
        Me.PrintOutLanguage_label = New System.Windows.Forms.Label()
        Me.ProgramLanguage_label = New System.Windows.Forms.Label()
        Me.OK_But = New System.Windows.Forms.Button()
        Me.Cancel_but = New System.Windows.Forms.Button()
        Me.UnitSystem_group.SuspendLayout()
        Me.Language_group.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgramUnitSystem_label
        '
        Me.ProgramUnitSystem_label.AutoSize = True
        Me.ProgramUnitSystem_label.Location = New System.Drawing.Point(18, 28)
        Me.ProgramUnitSystem_label.Name = "ProgramUnitSystem_label"
        Me.ProgramUnitSystem_label.Size = New System.Drawing.Size(46, 13)
        Me.ProgramUnitSystem_label.TabIndex = 0
        Me.ProgramUnitSystem_label.Text = "Program"
        '
        'UnitSystem_group
        '
        Me.UnitSystem_group.Controls.Add(Me.PrintOutUnitSystem_combo)
        Me.UnitSystem_group.Controls.Add(Me.ProgramUnitSystem_combo)
        Me.UnitSystem_group.Controls.Add(Me.PrintOutUnitSystem_label)
        Me.UnitSystem_group.Controls.Add(Me.ProgramUnitSystem_label)
        Me.UnitSystem_group.Location = New System.Drawing.Point(12, 118)
        Me.UnitSystem_group.Name = "UnitSystem_group"
        Me.UnitSystem_group.Size = New System.Drawing.Size(214, 80)
        Me.UnitSystem_group.TabIndex = 1
        Me.UnitSystem_group.TabStop = False
        Me.UnitSystem_group.Text = "Unit system"
        '
        'PrintOutUnitSystem_combo
        '
        Me.PrintOutUnitSystem_combo.BackColor = System.Drawing.Color.White
        Me.PrintOutUnitSystem_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrintOutUnitSystem_combo.FormattingEnabled = True
        Me.PrintOutUnitSystem_combo.Location = New System.Drawing.Point(105, 44)
        Me.PrintOutUnitSystem_combo.Name = "PrintOutUnitSystem_combo"
        Me.PrintOutUnitSystem_combo.Size = New System.Drawing.Size(98, 21)
        Me.PrintOutUnitSystem_combo.TabIndex = 3
        '
        'ProgramUnitSystem_combo
        '
        Me.ProgramUnitSystem_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProgramUnitSystem_combo.FormattingEnabled = True
        Me.ProgramUnitSystem_combo.Location = New System.Drawing.Point(105, 20)
        Me.ProgramUnitSystem_combo.Name = "ProgramUnitSystem_combo"
        Me.ProgramUnitSystem_combo.Size = New System.Drawing.Size(98, 21)
        Me.ProgramUnitSystem_combo.TabIndex = 1
        '
        'PrintOutUnitSystem_label
        '
        Me.PrintOutUnitSystem_label.AutoSize = True
        Me.PrintOutUnitSystem_label.Location = New System.Drawing.Point(18, 52)
        Me.PrintOutUnitSystem_label.Name = "PrintOutUnitSystem_label"
        Me.PrintOutUnitSystem_label.Size = New System.Drawing.Size(43, 13)
        Me.PrintOutUnitSystem_label.TabIndex = 2
        Me.PrintOutUnitSystem_label.Text = "Printout"
        '
        'Language_group
        '
        Me.Language_group.Controls.Add(Me.PrintOutLanguage_combo)
        Me.Language_group.Controls.Add(Me.ProgramLanguage_combo)
        Me.Language_group.Controls.Add(Me.PrintOutLanguage_label)
        Me.Language_group.Controls.Add(Me.ProgramLanguage_label)
        Me.Language_group.Location = New System.Drawing.Point(12, 12)
        Me.Language_group.Name = "Language_group"
        Me.Language_group.Size = New System.Drawing.Size(211, 100)
        Me.Language_group.TabIndex = 0
        Me.Language_group.TabStop = False
        Me.Language_group.Text = "Language"
        '
        'PrintOutLanguage_combo
        '
        Me.PrintOutLanguage_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrintOutLanguage_combo.FormattingEnabled = True
        Me.PrintOutLanguage_combo.Location = New System.Drawing.Point(102, 43)
        Me.PrintOutLanguage_combo.Name = "PrintOutLanguage_combo"
        Me.PrintOutLanguage_combo.Size = New System.Drawing.Size(98, 21)
        Me.PrintOutLanguage_combo.TabIndex = 3
        '
        'ProgramLanguage_combo
        '
        Me.ProgramLanguage_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProgramLanguage_combo.FormattingEnabled = True
        Me.ProgramLanguage_combo.Location = New System.Drawing.Point(102, 19)
        Me.ProgramLanguage_combo.Name = "ProgramLanguage_combo"
        Me.ProgramLanguage_combo.Size = New System.Drawing.Size(98, 21)
        Me.ProgramLanguage_combo.TabIndex = 1
        '
        'PrintOutLanguage_label
        '
        Me.PrintOutLanguage_label.AutoSize = True
        Me.PrintOutLanguage_label.Location = New System.Drawing.Point(15, 51)
        Me.PrintOutLanguage_label.Name = "PrintOutLanguage_label"
        Me.PrintOutLanguage_label.Size = New System.Drawing.Size(43, 13)
        Me.PrintOutLanguage_label.TabIndex = 2
        Me.PrintOutLanguage_label.Text = "Printout"
        '
        'ProgramLanguage_label
        '
        Me.ProgramLanguage_label.AutoSize = True
        Me.ProgramLanguage_label.Location = New System.Drawing.Point(15, 27)
        Me.ProgramLanguage_label.Name = "ProgramLanguage_label"
        Me.ProgramLanguage_label.Size = New System.Drawing.Size(46, 13)
        Me.ProgramLanguage_label.TabIndex = 0
        Me.ProgramLanguage_label.Text = "Program"
        '
        'OK_But
        '
        Me.OK_But.Location = New System.Drawing.Point(12, 204)
        Me.OK_But.Name = "OK_But"
        Me.OK_But.Size = New System.Drawing.Size(75, 23)
        Me.OK_But.TabIndex = 3
        Me.OK_But.Text = "Ok"
        Me.OK_But.UseVisualStyleBackColor = True
        '
        'Cancel_but
        '
        Me.Cancel_but.Location = New System.Drawing.Point(94, 204)
        Me.Cancel_but.Name = "Cancel_but"
        Me.Cancel_but.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_but.TabIndex = 4
        Me.Cancel_but.Text = "Cancel"
        Me.Cancel_but.UseVisualStyleBackColor = True
        '
        'Options_frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(239, 237)
        Me.Controls.Add(Me.Cancel_but)
        Me.Controls.Add(Me.OK_But)
        Me.Controls.Add(Me.Language_group)
        Me.Controls.Add(Me.UnitSystem_group)
        Me.Name = "Options_frm"
        Me.Text = "Options"
        Me.UnitSystem_group.ResumeLayout(False)
        Me.UnitSystem_group.PerformLayout()
        Me.Language_group.ResumeLayout(False)
        Me.Language_group.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgramUnitSystem_label As System.Windows.Forms.Label
    Friend WithEvents UnitSystem_group As System.Windows.Forms.GroupBox
    Friend WithEvents PrintOutUnitSystem_combo As System.Windows.Forms.ComboBox
    Friend WithEvents ProgramUnitSystem_combo As System.Windows.Forms.ComboBox
    Friend WithEvents PrintOutUnitSystem_label As System.Windows.Forms.Label
    Friend WithEvents Language_group As System.Windows.Forms.GroupBox
    Friend WithEvents PrintOutLanguage_combo As System.Windows.Forms.ComboBox
    Friend WithEvents ProgramLanguage_combo As System.Windows.Forms.ComboBox
    Friend WithEvents PrintOutLanguage_label As System.Windows.Forms.Label
    Friend WithEvents ProgramLanguage_label As System.Windows.Forms.Label
    Friend WithEvents OK_But As System.Windows.Forms.Button
    Friend WithEvents Cancel_but As System.Windows.Forms.Button
End Class
