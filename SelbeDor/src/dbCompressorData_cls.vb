' Sets up the schema for a table of per-compressor data on top of the DataBaseTable base. Thirty
' named columns go into locitems, and datatyps receives one type code per column in the same
' order, so the Nth code describes the Nth column. Only the id column is given an explicit Int32
' type; the others keep the type Columns.Add gives them.
Imports DataBaseTable

Public Class dbCompressorData_cls

    Inherits DataBaseTable.DataBaseTable

    Public Sub New()

        MyBase.New()

        ' Column order is the contract here: each position is matched one-for-one with the rows
        ' added to datatyps below, so inserting, removing or moving a column means doing the same
        ' there.
        With locitems.Columns

            .Add("id")
            .Add("CompressorName")
            .Add("CompressorGroup")
            .Add("Cylinders")
            .Add("Bore")
            .Add("Stroke")
            .Add("SweptVolume50Hz")
            .Add("SweptVolume60Hz")
            .Add("SuctionValve")
            .Add("DischargeValve")
            .Add("OilCharge")
            .Add("NetWeight")
            .Add("MaxOperatingCurrent50Hz")
            .Add("LockedRotorCurrent50Hz")
            .Add("MaxOperatingCurrent60Hz")
            .Add("LockedRotorCurrent60Hz")
            .Add("Immagine")
            .Add("Ordinamento")
            .Add("TensioneStd")
            .Add("CodMotore")
            .Add("CC")
            .Add("hpnom")
            .Add("PiastraValv")
            .Add("IntBiella")
            .Add("DiamEcc")
            .Add("IntPist")
            .Add("AltezzaCarter")
            .Add("flSelecomp")
            .Add("bK8")
            .Add("CertAsercom")

        End With

        ' Item is pointed at the same row collection as locitems, so rows added through locitems
        ' are visible through Item.
        Item = locitems.Rows

        With datatyps

            .Columns.Add("typ")

            With .Rows

                .Add("I")
                .Add("S")
                .Add("S")
                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")
                .Add("S")
                .Add("S")

                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")
                .Add("D")
                .Add("S")
                .Add("D")
                .Add("S")
                .Add("S")

                .Add("S")
                .Add("S")
                .Add("S")
                .Add("S")
                .Add("S")
                .Add("S")
                .Add("S")
                .Add("B")
                .Add("B")
                .Add("B")

            End With

        End With

        ' Retyped in the constructor while the table still has no rows; its matching code in
        ' datatyps is I.
        locitems.Columns(0).DataType = Type.GetType("System.Int32")

    End Sub
End Class
