<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LargeOperatingLimits_frm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LargeOperatingLimits_frm))
        Me.OperatingLimits_pic = New System.Windows.Forms.PictureBox
        Me.OperatingLimitsLegend_pic = New System.Windows.Forms.PictureBox
        Me.Print_but = New System.Windows.Forms.Button
        CType(Me.OperatingLimits_pic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OperatingLimitsLegend_pic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OperatingLimits_pic
        '
        Me.OperatingLimits_pic.BackColor = System.Drawing.Color.White
        Me.OperatingLimits_pic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OperatingLimits_pic.Location = New System.Drawing.Point(6, 12)
        Me.OperatingLimits_pic.Name = "OperatingLimits_pic"
        Me.OperatingLimits_pic.Size = New System.Drawing.Size(570, 498)
        Me.OperatingLimits_pic.TabIndex = 8
        Me.OperatingLimits_pic.TabStop = False
        '
        'OperatingLimitsLegend_pic
        '
        Me.OperatingLimitsLegend_pic.BackColor = System.Drawing.Color.White
        Me.OperatingLimitsLegend_pic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OperatingLimitsLegend_pic.Location = New System.Drawing.Point(6, 516)
        Me.OperatingLimitsLegend_pic.Name = "OperatingLimitsLegend_pic"
        Me.OperatingLimitsLegend_pic.Size = New System.Drawing.Size(570, 157)
        Me.OperatingLimitsLegend_pic.TabIndex = 11
        Me.OperatingLimitsLegend_pic.TabStop = False
        '
        'Print_but
        '
        Me.Print_but.Location = New System.Drawing.Point(6, 679)
        Me.Print_but.Name = "Print_but"
        Me.Print_but.Size = New System.Drawing.Size(75, 23)
        Me.Print_but.TabIndex = 12
        Me.Print_but.Text = "Print"
        Me.Print_but.UseVisualStyleBackColor = True
        '
        'LargeOperatingLimits_frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(587, 714)
        Me.Controls.Add(Me.Print_but)
        Me.Controls.Add(Me.OperatingLimitsLegend_pic)
        Me.Controls.Add(Me.OperatingLimits_pic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LargeOperatingLimits_frm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Operating limits"
        CType(Me.OperatingLimits_pic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OperatingLimitsLegend_pic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OperatingLimits_pic As System.Windows.Forms.PictureBox
    Friend WithEvents OperatingLimitsLegend_pic As System.Windows.Forms.PictureBox
    Friend WithEvents Print_but As System.Windows.Forms.Button
End Class
