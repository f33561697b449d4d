''' <summary>
''' Stores compressor options as rows of id, compressor name, option code and standard flag, with
''' one type code per column in the same order; Add fills a string row with an id from NextId in
''' front.
''' </summary>
Public Class dbCompressorOptions_cls
    Inherits DataBaseTable.DataBaseTable

    Public Sub New()
        With locitems.Columns
            .Add("id"): .Add("CompressorName"): .Add("OptionCode"): .Add("OptionStandard")
        End With

        Item = locitems.Rows

        With datatyps.Columns : .Add("typ") : End With
        With datatyps.Rows
            .Add(New Object() {"I"}): .Add(New Object() {"S"}): .Add(New Object() {"S"}): .Add(New Object() {"B"})
        End With

        locitems.Columns(0).DataType = Type.GetType("System.Int32")
    End Sub

    Public Sub Add(ByVal CompressorName As String, ByVal OptionCode As String, ByVal OptionStandard As Boolean)
        Dim i As Integer = locitems.Columns.Count
        Dim newrow(0 To i - 1) As String

        newrow(0) = NextId.ToString
        newrow(1) = CompressorName
        newrow(2) = OptionCode
        ' The flag is stored as "True" or "False", and only id is converted back to Int32 by the
        ' column type set in the constructor.
        newrow(3) = OptionStandard.ToString

        locitems.Rows.Add(newrow)
    End Sub

End Class
