''' <summary>
''' Declares a public class that adds no members, fields or behavior of its own.
''' </summary>
Public Class About_frm

End Class
