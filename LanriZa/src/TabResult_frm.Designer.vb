<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TabResult_frm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TabResult_frm))
        Me.Result_grid = New System.Windows.Forms.DataGridView
        Me.ViewMode_combo = New System.Windows.Forms.ComboBox
        Me.Print_but = New System.Windows.Forms.Button
        CType(Me.Result_grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Result_grid
        '
        Me.Result_grid.AllowUserToAddRows = False
        Me.Result_grid.AllowUserToDeleteRows = False
        Me.Result_grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.Result_grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Result_grid.Location = New System.Drawing.Point(12, 39)
        Me.Result_grid.Name = "Result_grid"
        Me.Result_grid.ReadOnly = True
        Me.Result_grid.RowHeadersVisible = False
        Me.Result_grid.Size = New System.Drawing.Size(527, 266)
        Me.Result_grid.TabIndex = 0
        '
        'ViewMode_combo
        '
        Me.ViewMode_combo.FormattingEnabled = True
        Me.ViewMode_combo.Location = New System.Drawing.Point(12, 12)
        Me.ViewMode_combo.Name = "ViewMode_combo"
        Me.ViewMode_combo.Size = New System.Drawing.Size(297, 21)
        Me.ViewMode_combo.TabIndex = 1
        '
        'Print_but
        '
        Me.Print_but.Location = New System.Drawing.Point(464, 10)
        Me.Print_but.Name = "Print_but"
        Me.Print_but.Size = New System.Drawing.Size(75, 23)
        Me.Print_but.TabIndex = 2
        Me.Print_but.Text = "Print"
        Me.Print_but.UseVisualStyleBackColor = True
        '
        'TabResult_frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(551, 317)
        Me.Controls.Add(Me.Print_but)
        Me.Controls.Add(Me.ViewMode_combo)
        Me.Controls.Add(Me.Result_grid)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TabResult_frm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tabulation result"
        CType(Me.Result_grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Result_grid As System.Windows.Forms.DataGridView
    Friend WithEvents ViewMode_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Print_but As System.Windows.Forms.Button
End Class
