Public Class dbLanguageTexts_cls
    Inherits DataBaseTable.DataBaseTable


    ''' <summary>
    ''' Rebuilds the layout with the third column named after LanguageName, then reads "Texts" from
    ''' filename into it. Each call replaces the previous columns and type codes.
    ''' </summary>
    Public Sub GetLanguage(ByVal LanguageName As String, ByVal filename As String)
        With locitems
            .Columns.Clear() : .Columns.Add("id") : .Columns.Add("textcode") : .Columns.Add(LanguageName)
        End With

        Item = locitems.Rows
        With datatyps : .Rows.Clear() : .Columns.Clear() : .Columns.Add("typ") : End With
        With datatyps.Rows : .Add(New Object() {"I"}) : .Add(New Object() {"S"}) : .Add(New Object() {"S"}) : End With
        ReadFromFile(filename, "Texts")

    End Sub


End Class
