''' <summary>
''' Defines a three-column layout of id, opt_code and opt_value with matching type codes; it has no
''' Add of its own.
''' </summary>
Public Class dbProgramOptions_cls
    Inherits DataBaseTable.DataBaseTable


    Public Sub New()
        With locitems.Columns : .Clear() : .Add("id") : .Add("opt_code") : .Add("opt_value") : End With

        Item = locitems.Rows
        With datatyps.Columns : .Add("typ") : End With
        With datatyps.Rows : .Add(New Object() {"I"}) : .Add(New Object() {"S"}) : .Add(New Object() {"S"}) : End With

    End Sub


End Class
