''' <summary>
''' Stores special operating-limit rows keyed by compressor group, refrigerant, load percentage and
''' line id, each carrying TC, Temin and a Fan flag. The constructor pairs each of the eight columns
''' with a type code, and Add appends a string row after an id from NextId.
''' </summary>
Public Class dbOperatingLimitsSpecial_cls
    Inherits DataBaseTable.DataBaseTable

    Public Sub New()
        With locitems.Columns
            .Add("id"): .Add("CompressorGroup"): .Add("Refrigerant"): .Add("LoadPct")
            .Add("LineId"): .Add("TC"): .Add("Temin"): .Add("Fan")
        End With

        Item = locitems.Rows

        With datatyps.Columns : .Add("typ") : End With
        With datatyps.Rows
            .Add(New Object() {"I"}): .Add(New Object() {"S"}): .Add(New Object() {"S"}): .Add(New Object() {"I"})
            .Add(New Object() {"I"}): .Add(New Object() {"D"}): .Add(New Object() {"D"}): .Add(New Object() {"B"})
        End With

        locitems.Columns(0).DataType = Type.GetType("System.Int32")
    End Sub

    Public Sub Add(ByVal CompressorGroup As String, ByVal Refrigerant As String, ByVal LoadPct As Integer, ByVal LineId As Integer, ByVal TC As Double, ByVal Temin As Double, ByVal fan As Boolean)
        Dim i As Integer = locitems.Columns.Count
        Dim newrow(0 To i - 1) As String

        newrow(0) = NextId.ToString
        newrow(1) = CompressorGroup
        newrow(2) = Refrigerant
        newrow(3) = LoadPct.ToString
        newrow(4) = LineId.ToString
        newrow(5) = TC.ToString
        newrow(6) = Temin.ToString
        newrow(7) = fan.ToString
        locitems.Rows.Add(newrow)
    End Sub


End Class
