''' <summary>
''' Holds calculation results in a table whose 25 columns are defined once in the constructor, each
''' with a type code in datatyps at the same position. Add converts its 24 arguments to strings,
''' puts an id from NextId in front of them and appends the row. The column order, the type-code
''' order and the indices in Add must therefore change together.
''' </summary>
Public Class dbCalculationResult_cls
    Inherits DataBaseTable.DataBaseTable

    Public Sub New()
        With locitems.Columns
            ' Clearing first makes this list the whole layout, so index 0 is id and index 24 is
            ' COP_st.
            .Clear()
            .Add("id")
            .Add("CompressorName")
            .Add("Refrigerant")
            .Add("TE")
            .Add("TC")
            .Add("StandardCalc")
            .Add("T1")
            .Add("dT3")
            .Add("PowerSupply")

            .Add("QE")
            .Add("P")
            .Add("G")
            .Add("I")
            .Add("QC")
            .Add("COP")
            .Add("OplimitOk")
            .Add("AreaCode")     'eq. T1 or r-407C at TE = -15
            .Add("T1e")        'at TE = TM after superheat and supercooling
            .Add("QE_k")        'QE at t1=SC

            .Add("QE_st")
            .Add("P_st")
            .Add("G_st")
            .Add("I_st")
            .Add("QC_st")
            .Add("COP_st")
        End With
        Item = locitems.Rows
        With datatyps.Columns : .Add("typ") : End With
        With datatyps.Rows
            .Add(New Object() {"I"})
            .Add(New Object() {"S"})
            .Add(New Object() {"S"})

            .Add(New Object() {"D"})
            .Add(New Object() {"D"})
            .Add(New Object() {"B"})      '6    StandardCalc
            .Add(New Object() {"D"})      '7    T1
            .Add(New Object() {"D"})      '8    dT3
            .Add(New Object() {"S"})     '9    PowerSupply
            .Add(New Object() {"D"})      '10
            .Add(New Object() {"D"})
            .Add(New Object() {"D"})
            .Add(New Object() {"D"})
            .Add(New Object() {"D"})
            .Add(New Object() {"D"})
            .Add(New Object() {"B"})      'OplimitOk
            .Add(New Object() {"S"})      'AreaCode
            .Add(New Object() {"D"})      'T1e
            .Add(New Object() {"D"})      'QE_k
            .Add(New Object() {"D"})      'QE_st

            .Add(New Object() {"D"})      'P_st
            .Add(New Object() {"D"})      'G_st
            .Add(New Object() {"D"})      'I_st
            .Add(New Object() {"D"})      'QC_st
            .Add(New Object() {"D"})      'COP_st
        End With

        ' Only id gets a typed column; every other column keeps the default String type, so Add's
        ' strings are stored as given and only id text such as "7" is turned into 7.
        locitems.Columns(0).DataType = Type.GetType("System.Int32")
    End Sub

    Public Sub Add(ByVal compr_name As String, ByVal Refrigerant As String, ByVal TE As Double, ByVal TC As Double, ByVal StandardCalc As Boolean, ByVal T1 As Double, ByVal dT3 As Double, ByVal PowerSupply As String, ByVal QE As Double, ByVal P As Double, ByVal G As Double, ByVal I As Double, ByVal QC As Double, ByVal COP As Double, ByVal OplimitOk As Boolean, ByVal AreaCode As String, ByVal T1e As Double, ByVal QE_k As Double, ByVal QE_st As Double, ByVal P_st As Double, ByVal G_st As Double, ByVal I_st As Double, ByVal QC_st As Double, ByVal COP_st As Double)
        ' newrow is sized from the column count, which is 25 here, giving indices 0 to 24, and
        ' each argument goes to a fixed index in constructor order.
        Dim colcount As Integer = locitems.Columns.Count
        Dim newrow(0 To colcount - 1) As String

        newrow(0) = NextId.ToString
        newrow(1) = compr_name
        newrow(2) = Refrigerant
        ' Doubles and booleans go through ToString with the current culture, so 2.5 may be written
        ' "2.5" or "2,5", and True as "True".
        newrow(3) = TE.ToString
        newrow(4) = TC.ToString
        newrow(5) = StandardCalc.ToString
        newrow(6) = T1.ToString
        newrow(7) = dT3.ToString
        newrow(8) = PowerSupply
        newrow(9) = QE.ToString
        newrow(10) = P.ToString
        newrow(11) = G.ToString
        newrow(12) = I.ToString
        newrow(13) = QC.ToString
        newrow(14) = COP.ToString
        newrow(15) = OplimitOk.ToString
        newrow(16) = AreaCode
        newrow(17) = T1e.ToString
        newrow(18) = QE_k.ToString
        newrow(19) = QE_st.ToString
        newrow(20) = P_st.ToString
        newrow(21) = G_st.ToString
        newrow(22) = I_st.ToString
        newrow(23) = QC_st.ToString
        newrow(24) = COP_st.ToString
        locitems.Rows.Add(newrow)
    End Sub
End Class
