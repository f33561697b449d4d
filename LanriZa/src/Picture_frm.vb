''' <summary>
''' Shows the picture titled with comprname. It loads filename with a .bmp extension if that file
''' exists, or else with .jpg, and closes the form when neither file exists.
''' </summary>
Public Class Picture_frm
    Public filename As String
    Public comprname As String

    Private Sub Picture_frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If filename.Length = 0 Then Me.Close()
        If Not IO.File.Exists(filename + ".bmp") Then
            If Not IO.File.Exists(filename + ".jpg") Then
                Me.Close()
                Exit Sub
            Else
                filename += ".jpg"
            End If
        Else
            filename += ".bmp"
        End If
        Me.Text = comprname
        Picture_Box.Image = Image.FromStream(IO.File.OpenRead(filename))
    End Sub
End Class
