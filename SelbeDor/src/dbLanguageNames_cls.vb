''' <summary>
''' One row per language name, kept in the kolonne column.
''' </summary>
Public Class dbLanguageNames_cls
    Inherits DataBaseTable.DataBaseTable

    Public Sub New()
        With locitems.Columns : .Add("id") : .Add("kolonne") : .Add("R407Cdoc") : .Add("ATEXdoc") : End With
        Item = locitems.Rows
        With datatyps.Columns : .Add("typ") : End With
        With datatyps.Rows : .Add(New Object() {"I"}) : .Add(New Object() {"S"}) : .Add(New Object() {"S"}) : .Add(New Object() {"S"}) : End With
    End Sub

    ''' <summary>
    ''' Only id and kolonne are filled. The R407Cdoc and ATEXdoc cells are left empty for rows added here.
    ''' </summary>
    Public Sub Add(ByVal LanguageName As String)
        Dim i As Integer = locitems.Columns.Count
        Dim newrow(0 To i - 1) As String
        newrow(0) = NextId.ToString
        newrow(1) = LanguageName
        locitems.Rows.Add(newrow)
    End Sub
End Class
