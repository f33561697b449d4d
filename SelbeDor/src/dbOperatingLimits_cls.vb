''' <summary>
''' Stores operating-limit rows per compressor and refrigerant, each with an area id and code, tc,
''' temin, temax and a genlim string. Columns and type codes are built in the same order, and Add
''' writes its eight arguments after an id from NextId.
''' </summary>
Public Class dbOperatingLimits_cls
    Inherits DataBaseTable.DataBaseTable


    Public Sub New()
        With locitems.Columns
            .Add("id")
            .Add("compr")
            .Add("ref")
            .Add("area_id")
            .Add("areacode")
            .Add("tc")
            .Add("temin")
            .Add("temax")
            .Add("genlim")
        End With

        Item = locitems.Rows

        With datatyps.Columns : .Add("typ") : End With
        With datatyps.Rows
            ' The codes follow column order: area_id is I, tc, temin and temax are D, and genlim
            ' is S. Only id is made Int32 at the end of the constructor.
            .Add(New Object() {"I"})
            .Add(New Object() {"S"})
            .Add(New Object() {"S"})
            .Add(New Object() {"I"})
            .Add(New Object() {"S"})
            .Add(New Object() {"D"})
            .Add(New Object() {"D"})
            .Add(New Object() {"D"})
            .Add(New Object() {"S"})
        End With

        locitems.Columns(0).DataType = Type.GetType("System.Int32")
    End Sub

    Public Sub Add(ByVal compr As String, ByVal ref As String, ByVal area_id As Integer, ByVal areacode As String,
                             ByVal tc As Double, ByVal temin As Double, ByVal temax As Double, ByVal genlim As String)
        Dim i As Integer = locitems.Columns.Count
        Dim newrow(0 To i - 1) As String

        newrow(0) = NextId.ToString
        newrow(1) = compr
        newrow(2) = ref
        newrow(3) = area_id.ToString
        newrow(4) = areacode
        ' ToString uses the current culture, so a temin of -10.5 is stored as "-10.5" or "-10,5".
        newrow(5) = tc.ToString
        newrow(6) = temin.ToString
        newrow(7) = temax.ToString
        newrow(8) = genlim
        locitems.Rows.Add(newrow)
    End Sub
End Class
