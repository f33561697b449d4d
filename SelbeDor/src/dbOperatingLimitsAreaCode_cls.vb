''' <summary>
''' Defines the four-column layout id, genlim, areacode and text_code with matching type codes; it
''' has no Add and leaves id with the default column type.
''' </summary>
Public Class dbOperatingLimitsAreaCode_cls
    Inherits DataBaseTable.DataBaseTable

    Public Sub New()
        With locitems.Columns
            .Add("id")
            .Add("genlim")
            .Add("areacode")
            .Add("text_code")
        End With

        Item = locitems.Rows

        With datatyps.Columns : .Add("typ") : End With
        With datatyps.Rows
            .Add(New Object() {"I"})
            .Add(New Object() {"S"})
            .Add(New Object() {"S"})
            .Add(New Object() {"S"})
        End With

    End Sub


End Class
