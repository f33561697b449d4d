''' <summary>
''' Shown by Form1_Load while the data files load; LoadProgram closes it when loading is done.
''' </summary>
Public Class Startup_frm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Logo_pic As System.Windows.Forms.PictureBox

    Public Sub New()
        Logo_pic = New PictureBox
        Logo_pic.Dock = DockStyle.Fill
        Logo_pic.SizeMode = PictureBoxSizeMode.Zoom
        Logo_pic.Image = My.Resources.TALRIFEN_INNOVATION
        Controls.Add(Logo_pic)
        BackColor = Color.White
        ClientSize = New Size(400, 120)
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
    End Sub

End Class
