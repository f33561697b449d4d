''' <summary>
''' Keeps a one-column list of refrigerant names; the column's Unique flag rejects repeats and the
''' empty Catch in Add drops them, so adding the same name twice leaves one row.
''' </summary>
Public Class dbRefrigerantList_cls
    Inherits DataBaseTable.DataBaseTable


    Public Sub New()
        With locitems.Columns : .Clear() : .Add("RefrigerantName") : End With
        locitems.Columns(0).Unique = True
        Item = locitems.Rows
        With datatyps.Columns : .Add("typ") : End With
        With datatyps.Rows : .Add(New Object() {"S"}) : End With

    End Sub

    Public Sub Add(ByVal RefrigerantName As String)
        Try
            With locitems.Rows : .Add(New Object() {RefrigerantName}) : End With
        Catch
        End Try
    End Sub
End Class
