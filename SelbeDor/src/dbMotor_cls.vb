''' <summary>
''' Holds motor rows of 49 columns: id, MotorCode, Description, WMAX and WMAXV, then 22 W values and
''' 22 A values. The constructor defines the columns and a type code for each one in the same order.
''' Add places its 46 arguments at fixed indices in a string row, after an id from NextId.
''' </summary>
Public Class dbMotor_cls
    Inherits DataBaseTable.DataBaseTable

    Public Sub New()
        ' The 5 leading columns plus W1 to W22 and A1 to A22 make 49 columns. W n sits at index 4
        ' + n, so W1 is 5 and W22 is 26.
        With locitems.Columns
            .Add("id") : .Add("MotorCode") : .Add("Description")
            .Add("WMAX") : .Add("WMAXV")
            .Add("W1") : .Add("W2") : .Add("W3") : .Add("W4") : .Add("W5")
            .Add("W6") : .Add("W7") : .Add("W8") : .Add("W9") : .Add("W10")
            .Add("W11") : .Add("W12") : .Add("W13") : .Add("W14") : .Add("W15")
            .Add("W16") : .Add("W17") : .Add("W18") : .Add("W19") : .Add("W20")
            .Add("W21") : .Add("W22")
            .Add("A1") : .Add("A2") : .Add("A3") : .Add("A4") : .Add("A5")
            .Add("A6") : .Add("A7") : .Add("A8") : .Add("A9") : .Add("A10")
            .Add("A11") : .Add("A12") : .Add("A13") : .Add("A14") : .Add("A15")
            .Add("A16") : .Add("A17") : .Add("A18") : .Add("A19") : .Add("A20")
            .Add("A21") : .Add("A22")
        End With

        Item = locitems.Rows
        With datatyps.Columns : .Add("typ") : End With
        With datatyps.Rows
            .Add(New Object() {"I"}) : .Add(New Object() {"S"}) : .Add(New Object() {"S"})
            .Add(New Object() {"D"}) : .Add(New Object() {"D"})
            .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"})
            .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"})
            .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"})
            .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"})
            .Add(New Object() {"D"}) : .Add(New Object() {"D"})
            .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"})
            .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"})
            .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"})
            .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"}) : .Add(New Object() {"D"})
            .Add(New Object() {"D"}) : .Add(New Object() {"D"})
        End With

        ' Only id is typed as Int32; the other 48 columns keep the default String type.
        locitems.Columns(0).DataType = Type.GetType("System.Int32")
    End Sub

    Public Sub Add(ByVal MotorCode As String, ByVal Description As String, ByVal Wmax As Double, ByVal WmaxV As Double, ByVal W1 As Double, ByVal W2 As Double, ByVal W3 As Double, ByVal W4 As Double, ByVal W5 As Double, ByVal W6 As Double, ByVal W7 As Double, ByVal W8 As Double, ByVal W9 As Double, ByVal W10 As Double, ByVal W11 As Double, ByVal W12 As Double, ByVal W13 As Double, ByVal W14 As Double, ByVal W15 As Double, ByVal W16 As Double, ByVal W17 As Double, ByVal W18 As Double, ByVal W19 As Double, ByVal W20 As Double, ByVal W21 As Double, ByVal W22 As Double, ByVal A1 As Double, ByVal A2 As Double, ByVal A3 As Double, ByVal A4 As Double, ByVal A5 As Double, ByVal A6 As Double, ByVal A7 As Double, ByVal A8 As Double, ByVal A9 As Double, ByVal A10 As Double, ByVal A11 As Double, ByVal A12 As Double, ByVal A13 As Double, ByVal A14 As Double, ByVal A15 As Double, ByVal A16 As Double, ByVal A17 As Double, ByVal A18 As Double, ByVal A19 As Double, ByVal A20 As Double, ByVal A21 As Double, ByVal A22 As Double)
        ' With 49 columns, newrow runs from 0 to 48, and A22 fills the last slot.
        Dim i As Integer = locitems.Columns.Count
        Dim newrow(0 To i - 1) As String
        newrow(0) = NextId.ToString
        newrow(1) = MotorCode
        newrow(2) = Description
        ' Wmax and WmaxV go through ToString, while the W and A doubles below are converted
        ' implicitly when stored in string slots. Both use the current culture, so 1.5 may become
        ' "1,5".
        newrow(3) = Wmax.ToString
        newrow(4) = WmaxV.ToString
        newrow(5) = W1 : newrow(6) = W2 : newrow(7) = W3 : newrow(8) = W4 : newrow(9) = W5
        newrow(10) = W6 : newrow(11) = W7 : newrow(12) = W8 : newrow(13) = W9 : newrow(14) = W10
        newrow(15) = W11 : newrow(16) = W12 : newrow(17) = W13 : newrow(18) = W14 : newrow(19) = W15
        newrow(20) = W16 : newrow(21) = W17 : newrow(22) = W18 : newrow(23) = W19 : newrow(24) = W20
        newrow(25) = W21 : newrow(26) = W22
        ' The A values start at 27, right after W22 at 26, so A n sits at 26 + n; for example, A10
        ' is at 36.
        newrow(27) = A1 : newrow(28) = A2 : newrow(29) = A3 : newrow(30) = A4 : newrow(31) = A5
        newrow(32) = A6 : newrow(33) = A7 : newrow(34) = A8 : newrow(35) = A9 : newrow(36) = A10
        newrow(37) = A11 : newrow(38) = A12 : newrow(39) = A13 : newrow(40) = A14 : newrow(41) = A15
        newrow(42) = A16 : newrow(43) = A17 : newrow(44) = A18 : newrow(45) = A19 : newrow(46) = A20
        newrow(47) = A21 : newrow(48) = A22

        locitems.Rows.Add(newrow)
    End Sub
End Class
