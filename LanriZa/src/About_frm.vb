''' <summary>
''' All controls and their text are set in InitializeComponent, not here.
''' </summary>
Public Class About_frm

End Class
