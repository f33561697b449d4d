''' <summary>
''' Keeps a one-column list of compressor names; the column's Unique flag rejects repeats and the
''' empty Catch in Add drops them, so adding the same name twice leaves one row.
''' </summary>
Public Class dbCompressorList_cls
    Inherits DataBaseTable.DataBaseTable

    Public Sub New()
        With locitems.Columns : .Clear() : .Add("CompressorName") : End With
        locitems.Columns(0).Unique = True
        Item = locitems.Rows
        With datatyps.Columns : .Add("typ") : End With
        With datatyps.Rows : .Add(New Object() {"S"}) : End With

    End Sub

    Public Sub Add(ByVal CompressorName As String)
        Try
            With locitems.Rows : .Add(New Object() {CompressorName}) : End With
        Catch
        End Try
    End Sub

End Class
