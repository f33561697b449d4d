<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Accessories_frm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Accessories_frm))
        Me.Accessory_grid = New System.Windows.Forms.DataGridView
        Me.txt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.std = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cod = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Compressor_box = New System.Windows.Forms.TextBox
        CType(Me.Accessory_grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Accessory_grid
        '
        Me.Accessory_grid.AllowUserToAddRows = False
        Me.Accessory_grid.AllowUserToDeleteRows = False
        Me.Accessory_grid.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.Accessory_grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Accessory_grid.ColumnHeadersVisible = False
        Me.Accessory_grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.txt, Me.std, Me.cod})
        Me.Accessory_grid.Location = New System.Drawing.Point(12, 53)
        Me.Accessory_grid.MultiSelect = False
        Me.Accessory_grid.Name = "Accessory_grid"
        Me.Accessory_grid.ReadOnly = True
        Me.Accessory_grid.RowHeadersVisible = False
        Me.Accessory_grid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Accessory_grid.Size = New System.Drawing.Size(783, 455)
        Me.Accessory_grid.TabIndex = 0
        '
        'txt
        '
        Me.txt.DataPropertyName = "text"
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.txt.DefaultCellStyle = DataGridViewCellStyle2
        Me.txt.HeaderText = "txt"
        Me.txt.Name = "txt"
        Me.txt.ReadOnly = True
        Me.txt.Width = 700
        '
        'std
        '
        Me.std.DataPropertyName = "std"
        Me.std.HeaderText = "std"
        Me.std.Name = "std"
        Me.std.ReadOnly = True
        '
        'cod
        '
        Me.cod.DataPropertyName = "code"
        Me.cod.HeaderText = "cod"
        Me.cod.Name = "cod"
        Me.cod.ReadOnly = True
        Me.cod.Visible = False
        '
        'Compressor_box
        '
        Me.Compressor_box.BackColor = System.Drawing.Color.White
        Me.Compressor_box.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Compressor_box.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Compressor_box.Location = New System.Drawing.Point(12, 12)
        Me.Compressor_box.Name = "Compressor_box"
        Me.Compressor_box.ReadOnly = True
        Me.Compressor_box.Size = New System.Drawing.Size(209, 28)
        Me.Compressor_box.TabIndex = 1
        Me.Compressor_box.TabStop = False
        '
        'Accessories_frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(802, 520)
        Me.Controls.Add(Me.Compressor_box)
        Me.Controls.Add(Me.Accessory_grid)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Accessories_frm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Accessories"
        CType(Me.Accessory_grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Accessory_grid As System.Windows.Forms.DataGridView
    Friend WithEvents Compressor_box As System.Windows.Forms.TextBox
    Friend WithEvents txt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents std As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cod As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
