' Keeps one table's rows in memory in a DataTable and copies them to and from a Jet database file
' over OLE DB. locitems holds the rows, and datatyps holds one row per column, in the same order,
' whose "typ" value ("I", "S", "D" or "B") picks filter quoting, read defaults and insert
' parameter types. ReadFromFile replaces the memory rows with the file's rows, the lookup and edit
' methods work on memory only, and WriteToFile replaces the file table's rows with the memory
' rows. Both file methods build their SQL from locitems' columns, so those must be defined first.
Imports System.Data.OleDb
Imports System.Data

Public Class DataBaseTable

    Public locitems As New DataTable
    Public Item As DataRowCollection
    Public datatyps As New DataTable

    Public Function GetId(ByVal id As Integer) As DataRow
        Dim temp As DataRow = Nothing
        ' Returns Nothing when no row matches, and also when more than one row shares the id.
        Dim rows As DataRow() = Me.locitems.Select("id = '" & id.ToString & "'")
        If rows.Length = 1 Then
            temp = rows(0)
        End If
        Return temp
    End Function

    Public Function GetColumn(ByVal colname As String, ByVal colvalue As String) As DataRow
        Dim temp As DataRow = Nothing
        Dim j As Integer
        ' When no column has colname, j ends at Columns.Count, one past datatyps' last row.
        For j = 0 To Me.locitems.Columns.Count - 1
            If (Me.locitems.Columns.Item(j).ColumnName = colname) Then
                Exit For
            End If
        Next
        Dim typ As String = datatyps.Rows(j).Item("typ")
        Dim rows As DataRow()
        ' Only "S" columns get quotes in the filter, with quotes in colvalue doubled; every other
        ' type puts colvalue in as it stands.
        If typ = "S" Then
            rows = Me.locitems.Select(colname & " = '" & colvalue.Replace("'", "''") & "'")
        Else
            rows = Me.locitems.Select(colname & " = " & colvalue)
        End If

        If rows.Length = 1 Then
            temp = rows(0)
        End If
        Return temp
    End Function

    ''' <summary>
    ''' Only the first matching row is marked deleted. The loop stops right after, because a newly
    ''' added row is removed from Rows outright, which would break further enumeration.
    ''' </summary>
    Public Sub Delete(ByVal id As Integer)
        Dim row As DataRow
        For Each row In Me.locitems.Rows
            If CInt(row.Item("id")) = id Then
                row.Delete()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Every row whose id matches takes a copy of the given row's values. The given row can come
    ''' from outside locitems, and when no id matches nothing changes.
    ''' </summary>
    Public Sub Update(ByVal row As DataRow)
        Dim r As Data.DataRow
        For Each r In Me.locitems.Rows
            If CInt(r.Item("id")) = CInt(row.Item("id")) Then
                r.ItemArray = row.ItemArray
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gives one more than the largest id, so ids 3 and 7 give 8, and an empty table gives 1.
    ''' </summary>
    Function NextId() As Integer
        Dim max As Integer = 0
        Dim row As Object
        For Each row In Me.locitems.Rows
            If CInt(row.Item("id")) > max Then
                max = row.Item("id")
            End If
        Next
        max += 1
        Return max
    End Function

    Public Sub ReadFromFile(ByVal filename As String, ByVal tablename As String)

        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & filename)
        Dim dr As OleDbDataReader = Nothing
        Dim sql As String
        Dim i As Integer
        Dim newrow As String()
        Dim command As New OleDbCommand
        ' One array is reused for every record, since Rows.Add copies its values into a new row.
        ReDim newrow(Me.locitems.Columns.Count - 1)

        sql = "SELECT "
        Dim col As DataColumn
        For Each col In Me.locitems.Columns
            sql &= col.ColumnName & ", "
        Next
        ' Drops the last ", ", so columns id and name give "SELECT id, name FROM t".
        sql = sql.Substring(0, sql.Length - 2)
        sql &= " FROM " & tablename
        command.CommandText = sql
        cn.Open()
        Try
            command.Connection = cn
            ' Existing rows are cleared before reading, so memory ends up holding only the file's
            ' rows.
            Me.locitems.Rows.Clear()
            dr = command.ExecuteReader()
            Do While dr.Read()
                For i = 0 To Me.locitems.Columns.Count - 1
                    Try
                        ' A null field can't be stored in the string array, so the catch puts in a
                        ' default chosen by the column's type.
                        newrow(i) = dr(i)
                    Catch e As Exception
                        Select Case Me.datatyps.Rows(i).Item("typ")
                            Case "I"
                                newrow(i) = 0
                            Case "S"
                                newrow(i) = ""
                            Case "D"
                                newrow(i) = 0.0
                            Case "B"
                                newrow(i) = False
                        End Select

                    End Try
                Next
                Me.locitems.Rows.Add(newrow)
            Loop
        Finally
            ' The file is released even when the select or a row fails.
            If dr IsNot Nothing Then dr.Close()
            command.Dispose()
            cn.Close()
        End Try
    End Sub

    Public Sub WriteToFile(ByVal filename As String, ByVal tablename As String)
        Dim command As New System.Data.OleDb.OleDbCommand(), reader As System.Data.OleDb.OleDbDataReader
        Dim providerString As String
        Dim sql As String, insertStart As String
        Dim row As DataRow
        Dim cn As OleDbConnection
        Dim insertSql As String
        Dim j As Integer
        Dim insertCommand As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand

        ' The file's table is emptied first and then refilled from memory, in one transaction, so
        ' a failed insert leaves the table as it was. INSERT has no column list, so the column
        ' order must match the file's table.
        sql = "DELETE FROM " & tablename
        insertStart = "INSERT INTO " & tablename & " VALUES ("

        providerString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & filename
        cn = New OleDbConnection(providerString)
        cn.Open()
        Dim transaction As OleDbTransaction = cn.BeginTransaction()
        Try
            command.Connection = cn
            command.Transaction = transaction
            command.CommandText = sql
            ' The DELETE is run through a reader, which is closed at once because it returns no
            ' rows.
            reader = command.ExecuteReader()
            reader.Close()
            command.Dispose()
            For Each row In Me.locitems.Rows
                insertSql = insertStart
                ' The same command is reused for every row, so the previous row's parameters are
                ' cleared first.
                insertCommand.Parameters.Clear()
                For j = 0 To Me.locitems.Columns.Count - 1
                    ' One positional placeholder is added per column, so three columns give
                    ' "VALUES (?, ?, ?)". OLE DB binds these by order and not by parameter name.
                    insertSql &= "?, "
                    Select Case datatyps.Rows(j).Item("typ").ToString
                        Case "S"
                            insertCommand.Parameters.AddWithValue("@p" & j.ToString, row(j).ToString)
                        Case "D"
                            ' "D" values are passed as Double and "S" values as text, while other
                            ' types go in as stored.
                            insertCommand.Parameters.AddWithValue("@p" & j.ToString, CDbl(row(j)))
                        Case Else
                            insertCommand.Parameters.AddWithValue("@p" & j.ToString, row(j))
                    End Select
                Next

                insertSql = insertSql.Substring(0, insertSql.Length - 2)
                insertSql &= ")"
                insertCommand.CommandText = insertSql
                insertCommand.Connection = cn
                insertCommand.Transaction = transaction
                reader = insertCommand.ExecuteReader()
                insertCommand.Dispose()
                reader.Close()
            Next
            transaction.Commit()
        Catch
            ' Undoes the delete and any inserts already made, then passes the error on to the
            ' caller.
            transaction.Rollback()
            Throw
        Finally
            cn.Close()
        End Try
    End Sub

End Class
