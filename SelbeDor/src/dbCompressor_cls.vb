' Defines a table of compressor records, each carrying a refrigerant name, built on DataBaseTable,
' plus a method to append one record. The constructor lays out 36 columns in locitems and fills
' datatyps with one type code per column in the same order. Add builds a string array sized from
' the column count, puts a new id from NextId at position 0 and its arguments at fixed positions
' after it, then passes the array to locitems.Rows.Add. The column list, the datatyps rows and the
' indexes used in Add must stay aligned, since everything is matched by position.
Imports DataBaseTable

Public Class dbCompressor_cls

    Inherits DataBaseTable.DataBaseTable

    Public Sub New()

        MyBase.New()

        ' Add writes by index: 0 for id, 1–3 for the name columns, 4 for oplimit_id, 5–14 for
        ' WR0–WR9, 15–24 for WA0–WA9 and 25–34 for PM1–PM10, and datatyps below is built in this
        ' same order.
        With locitems.Columns

            .Add("id")
            .Add("CompressorName")
            .Add("CompressorGroup")
            .Add("RefrigerantName")
            .Add("oplimit_id")
            .Add("WR0")
            .Add("WR1")
            .Add("WR2")
            .Add("WR3")
            .Add("WR4")
            .Add("WR5")
            .Add("WR6")
            .Add("WR7")
            .Add("WR8")
            .Add("WR9")
            .Add("WA0")
            .Add("WA1")
            .Add("WA2")
            .Add("WA3")
            .Add("WA4")
            .Add("WA5")
            .Add("WA6")
            .Add("WA7")
            .Add("WA8")
            .Add("WA9")
            .Add("PM1")
            .Add("PM2")
            .Add("PM3")
            .Add("PM4")
            .Add("PM5")
            .Add("PM6")
            .Add("PM7")
            .Add("PM8")
            .Add("PM9")
            .Add("PM10")
            .Add("certASERCOM")

        End With

        ' Item is pointed at the same row collection as locitems, so rows appended by Add are
        ' visible through Item.
        Item = locitems.Rows

        With datatyps

            .Columns.Add("typ")

            With .Rows

                .Add("I")
                .Add("S")
                .Add("S")
                .Add("S")
                .Add("I")

                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")

                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")

                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")

                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")

                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")

                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")

                .Add("B")

            End With

        End With

        ' Only id is retyped, and this happens before any row exists; oplimit_id, although coded
        ' I, keeps the type Columns.Add gave it.
        locitems.Columns(0).DataType = Type.GetType("System.Int32")

    End Sub

    ''' <summary>
    ''' Appends one row; the caller supplies every value except id, which comes from NextId, and
    ''' certASERCOM, which has no parameter here.
    ''' </summary>
    Public Sub Add(ByVal CompressorName As String,
                   ByVal CompressorGroup As String,
                   ByVal RefrigerantName As String,
                   ByVal oplimit_id As Integer,
                   ByVal WR0 As Double,
                   ByVal WR1 As Double,
                   ByVal WR2 As Double,
                   ByVal WR3 As Double,
                   ByVal WR4 As Double,
                   ByVal WR5 As Double,
                   ByVal WR6 As Double,
                   ByVal WR7 As Double,
                   ByVal WR8 As Double,
                   ByVal WR9 As Double,
                   ByVal WA0 As Double,
                   ByVal WA1 As Double,
                   ByVal WA2 As Double,
                   ByVal WA3 As Double,
                   ByVal WA4 As Double,
                   ByVal WA5 As Double,
                   ByVal WA6 As Double,
                   ByVal WA7 As Double,
                   ByVal WA8 As Double,
                   ByVal WA9 As Double,
                   ByVal PM1 As Double,
                   ByVal PM2 As Double,
                   ByVal PM3 As Double,
                   ByVal PM4 As Double,
                   ByVal PM5 As Double,
                   ByVal PM6 As Double,
                   ByVal PM7 As Double,
                   ByVal PM8 As Double,
                   ByVal PM9 As Double,
                   ByVal PM10 As Double)

        ' Sized from the live column count (36) so that index N lines up with column N; every
        ' value is passed as a string and the table converts it, for example the id text going
        ' into the Int32 column.
        Dim locvalues(locitems.Columns.Count - 1) As String

        locvalues(0) = Me.NextId.ToString
        locvalues(1) = CompressorName
        locvalues(2) = CompressorGroup
        locvalues(3) = RefrigerantName
        locvalues(4) = oplimit_id.ToString

        ' ToString without arguments uses the current culture, so 1.5 is stored as "1.5", or as
        ' "1,5" under a comma-decimal culture; code that reads these columns back must parse with
        ' the same culture.
        locvalues(5) = WR0.ToString
        locvalues(6) = WR1.ToString
        locvalues(7) = WR2.ToString
        locvalues(8) = WR3.ToString
        locvalues(9) = WR4.ToString
        locvalues(10) = WR5.ToString
        locvalues(11) = WR6.ToString
        locvalues(12) = WR7.ToString
        locvalues(13) = WR8.ToString
        locvalues(14) = WR9.ToString

        locvalues(15) = WA0.ToString
        locvalues(16) = WA1.ToString
        locvalues(17) = WA2.ToString
        locvalues(18) = WA3.ToString
        locvalues(19) = WA4.ToString
        locvalues(20) = WA5.ToString
        locvalues(21) = WA6.ToString
        locvalues(22) = WA7.ToString
        locvalues(23) = WA8.ToString
        locvalues(24) = WA9.ToString

        locvalues(25) = PM1.ToString
        locvalues(26) = PM2.ToString
        locvalues(27) = PM3.ToString
        locvalues(28) = PM4.ToString
        locvalues(29) = PM5.ToString
        locvalues(30) = PM6.ToString
        locvalues(31) = PM7.ToString
        locvalues(32) = PM8.ToString
        locvalues(33) = PM9.ToString
        locvalues(34) = PM10.ToString

        ' The row goes straight into locitems, so it also appears through Item.
        locitems.Rows.Add(locvalues)

    End Sub
End Class
