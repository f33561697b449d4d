''' <summary>
''' Holds pcode and pstr string pairs, each behind an id; Add fills a three-slot string row.
''' </summary>
Public Class dbProjectFile_cls
    Inherits DataBaseTable.DataBaseTable

    Public Sub New()
        With locitems.Columns : .Add("Id") : .Add("pcode") : .Add("pstr") : End With
        Item = locitems.Rows
        With datatyps.Columns : .Add("typ") : End With
        With datatyps.Rows : .Add(New Object() {"I"}) : .Add(New Object() {"S"}) : .Add(New Object() {"S"}) : End With
    End Sub

    Public Sub Add(ByVal pcode As String, ByVal pstr As String)
        Dim i As Integer = locitems.Columns.Count
        Dim newrow(0 To i - 1) As String
        ' NextId's result is converted implicitly to a string here, and the Id column has no
        ' DataType set, so it stays text.
        newrow(0) = NextId()
        newrow(1) = pcode
        newrow(2) = pstr

        locitems.Rows.Add(newrow)
    End Sub
End Class
