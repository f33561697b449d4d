''' <summary>
''' Displays a caller-supplied compressor name and accessory table, copied into controls when the
''' form loads.
''' </summary>
Public Class Accessories_frm
    Public compressor As String
    Public acc As DataTable
    Private Sub Accessories_frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fields set after Load has run are not shown.
        Accessory_grid.DataSource = acc
        Compressor_box.Text = compressor
    End Sub

End Class
