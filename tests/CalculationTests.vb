''' <summary>
''' Drives the main form through its calculation modes and checks what lands in Result_tree and in
''' the dialogs it opens. Each test starts the program, sets inputs by typing into boxes or picking
''' combo items, clicks Calculate_but and compares node texts. The cases cover compressor selection,
''' a single point, the tabulation grid, non-standard conditions, invalid input and the unit
''' options. NodeTexts and Value are the two readers every assertion goes through: one flattens a
''' level of the tree into texts, the other parses the number after "=".
''' </summary>
Public Class CalculationTests

    ''' <summary>
    ''' Reads only the given level, so child nodes never appear in the array, and the order is the
    ''' tree's order.
    ''' </summary>
    Private Shared Function NodeTexts(ByVal nodes As TreeNodeCollection) As String()
        Return nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
    End Function

    ''' <summary>
    ''' The number in a result line such as "Cooling capacity = 4558 W".
    ''' </summary>
    Private Shared Function Value(ByVal node As TreeNode) As Double
        ' Takes the text between the first "=" and the next "=", trims it, and keeps the part
        ' before the first space, e.g. "Cooling capacity = 4558 W" gives " 4558 W", then "4558 W",
        ' then 4558. CDbl parses with the current culture.
        Return CDbl(node.Text.Split("="c)(1).Trim().Split(" "c)(0))
    End Function

    ''' <summary>
    ''' The mode is set before any click, so the first calculation already runs as a single point.
    ''' </summary>
    Private Shared Function SinglePoint() As Form1
        Dim main As Form1 = StartProgram()
        main.CalculationMode_combo.SelectedIndex = CalculationModeItems.SingleCalc
        Return main
    End Function

    <Fact>
    Public Sub SelectionListsTheCompressorsInRangeAndSelectsTheClosest()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 ' R404A at TE 0 and TC 40, 5 kW within 20 %
                 main.Calculate_but.PerformClick()
                 ' Only the first word of each line is compared, so the rest of each line may
                 ' change, but the order and count of compressors must match.
                 Assert.Equal({"TK10", "TK15", "HEK15"}, NodeTexts(main.Result_tree.Nodes).Select(Function(t) t.Split(" "c)(0)))
                 ' The third compressor is the selected node, and its line ends in its deviation,
                 ' +1.76 %.
                 Assert.Same(main.Result_tree.Nodes(2), main.Result_tree.SelectedNode)
                 Assert.EndsWith("= +1.76 %", main.Result_tree.Nodes(2).Text)

                 ' With 100 as the selection capacity no compressor falls in range, so the tree
                 ' holds just the one message node.
                 TypeInto(main.SelectionCapacity_box, "100")
                 main.Calculate_but.PerformClick()
                 Assert.Equal({"No compressors found"}, NodeTexts(main.Result_tree.Nodes))
             End Sub)
    End Sub

    <Fact>
    Public Sub SinglePointGivesTheValuesAtEvaporatorCompressorAndStandardOrTheViolation()
        OnUI(Sub()
                 ' a catalogue that also holds a compressor of group SCC, with TK10's values
                 Dim catalogue As String = Path.Combine(NewDataFolder(), "cplb", "compressor_hfc_hcfc.cdb")
                 ' Adds a copy of the row with id 1 under a new id, name SCC10 and group SCC, and
                 ' writes the catalogue before the program starts, so the new compressor is there
                 ' when the program reads it.
                 Dim compressors As New SelbeDor.dbCompressor_cls
                 compressors.ReadFromFile(catalogue, "Compressor")
                 Dim scc As Object() = compressors.GetId(1).ItemArray
                 scc(0) = compressors.NextId() : scc(1) = "SCC10" : scc(2) = "SCC"
                 compressors.locitems.Rows.Add(scc)
                 compressors.WriteToFile(catalogue, "Compressor")
                 Dim main As Form1 = StartProgram(True)
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.SingleCalc
                 Assert.Equal("TK10", main.Compressor_combo.Text)
                 main.Calculate_but.PerformClick()
                 ' Single throws unless there is exactly one top node, so this also checks that
                 ' one result is listed.
                 Dim result As TreeNode = main.Result_tree.Nodes.Cast(Of TreeNode).Single()
                 Assert.Equal("TK10 -  QE = 4558 W", result.Text)
                 Assert.Equal({"At evaporator", "At compressor", "Standard conditions"}, NodeTexts(result.Nodes))
                 Assert.Equal({"Cooling capacity = 4558 W", "Power consumption = 1.6 kW", "COP = 2.84", "Mass flow = 137.3 kg/hr", "Absorbed current = 3.93 Amp"}, NodeTexts(result.Nodes(0).Nodes))
                 ' Only the counts of the compressor and standard-condition lines are checked
                 ' here, not their texts.
                 Assert.Equal(2, result.Nodes(1).Nodes.Count)
                 Assert.Equal(6, result.Nodes(2).Nodes.Count)

                 ' TE -40 with TC 55 lies outside the compressor's limits, and the message
                 ' replaces the earlier result.
                 TypeInto(main.EvapTemp_text, "-40")
                 TypeInto(main.CondTemp_text, "55")
                 main.Calculate_but.PerformClick()
                 Assert.Equal({"Outside the operating limits"}, NodeTexts(main.Result_tree.Nodes))

                 ' the one result of a compressor of group SCC is listed once
                 main.CompressorGroup_combo.SelectedItem = "SCC"
                 Assert.Equal("SCC10", main.Compressor_combo.Text)
                 main.Calculate_but.PerformClick()
                 Assert.Equal({"Outside the operating limits"}, NodeTexts(main.Result_tree.Nodes))
             End Sub)
    End Sub

    <Fact>
    Public Sub TabulationShowsTheGridOverTheRangeInFiveViews()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.Tabulation
                 Dim views As New List(Of String)
                 Dim grid As DataTable = Nothing
                 Dim cells As New List(Of String)
                 ' Set up before the click below that shows the dialog; the captured table is read
                 ' again after each view change, so the values differ per view while grid stays
                 ' the same object.
                 OnDialog(Of TabResult_frm)(Sub(dialog)
                                                grid = CType(dialog.Result_grid.DataSource, DataTable)
                                                ' Walks all five views; row 8 is TE -40 + 8 × 5 = 0.
                                                For view As Integer = 0 To dialog.ViewMode_combo.Items.Count - 1
                                                    dialog.ViewMode_combo.SelectedIndex = view
                                                    views.Add(dialog.ViewMode_combo.Text)
                                                    ' TE 0 is the ninth row, TC 40 the sixth column
                                                    cells.Add(CStr(grid.Rows(8)("TC=40")))
                                                Next
                                                ' Read after the loop, so in the last view, mass
                                                ' flow; row 10 is TE 10, which with TC 20 gives an
                                                ' empty cell.
                                                cells.Add(CStr(grid.Rows(10)("TC=20")))
                                                dialog.Close()
                                            End Sub)
                 main.Calculate_but.PerformClick()
                 Assert.Equal({"Cooling capacity - At evaporator [W]", "Cooling capacity - At compressor [W]", "Power consumption [kW]", "Absorbed current [Amp]", "Mass flow [kg/hr]"}, views)
                 ' TE -40 to 10 and TC 20 to 55 in steps of 5
                 Assert.Equal(11, grid.Rows.Count)
                 Assert.Equal({"TE", "TC=20", "TC=25", "TC=30", "TC=35", "TC=40", "TC=45", "TC=50", "TC=55"}, grid.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
                 ' the values of the single point at TE 0 and TC 40; TE 10 at TC 20 lies outside the limits
                 Assert.Equal({"4558", "4558", "1.6", "3.93", "137.3", ""}, cells)
             End Sub)
    End Sub

    <Fact>
    Public Sub NonStandardConditionsChangeTheCapacityThroughTheRefrigerantProperties()
        OnUI(Sub()
                 Dim main As Form1 = SinglePoint()
                 main.Calculate_but.PerformClick()
                 Dim standard As Double = Value(main.Result_tree.Nodes(0).Nodes(0).Nodes(0))
                 ' Unchecking the standard conditions enables the subcooling box.
                 main.StandardOP_check.CheckState = CheckState.Unchecked
                 Assert.True(main.dT3_text.Enabled)

                 ' suction and evaporator outlet at 20 degC without subcooling are the standard conditions
                 main.Calculate_but.PerformClick()
                 Assert.Equal(standard, Value(main.Result_tree.Nodes(0).Nodes(0).Nodes(0)))

                 TypeInto(main.dT3_text, "10")
                 main.Calculate_but.PerformClick()
                 Dim subcooled As Double = Value(main.Result_tree.Nodes(0).Nodes(0).Nodes(0))
                 ' 10 K of subcooling raises the capacity at the evaporator by 10 to 25 %, while
                 ' the standard-conditions line keeps its value.
                 Assert.InRange(subcooled / standard, 1.1, 1.25)
                 Assert.Equal(standard, Value(main.Result_tree.Nodes(0).Nodes(2).Nodes(0)))

                 ' less useful superheat in the evaporator, less capacity there
                 TypeInto(main.Tevapout_box, "5")
                 main.Calculate_but.PerformClick()
                 ' A 5 degC evaporator outlet lowers that capacity to 85 to 99 % of the subcooled
                 ' value.
                 Assert.InRange(Value(main.Result_tree.Nodes(0).Nodes(0).Nodes(0)) / subcooled, 0.85, 0.99)
                 ' the subcooled liquid temperature, when it is given instead
                 main.Subcooling_combo.SelectedIndex = 1
                 ' Switching to the liquid temperature turns the 10 K of subcooling at TC 40 into
                 ' 40 - 10 = 30.
                 Assert.Equal("30", main.dT3_text.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub InputOutsideTheRefrigerantsRangeOrContradictingItselfGivesErrorNodes()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 TypeInto(main.EvapTemp_text, "20")
                 TypeInto(main.CondTemp_text, "70")
                 main.StandardOP_check.CheckState = CheckState.Unchecked
                 TypeInto(main.Tevapout_box, "25")
                 TypeInto(main.dT3_text, "-5")
                 main.Calculate_but.PerformClick()
                 ' All four errors are listed together and in this order, so the checks do not
                 ' stop at the first failure.
                 Assert.Equal({"Evaporating temperature out of range, max 10°C",
                               "Condensing temperature out of range, max 55°C",
                               "Suction temperature below evaporator outlet or evaporating temperature",
                               "Liquid temperature below evaporating temperature or negative subcooling"}, NodeTexts(main.Result_tree.Nodes))
                 ' No result rows are stored when the input has errors.
                 Assert.Equal(0, GlobalData_mod.CalcResult.locitems.Rows.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub OptionsSetUsUnitsOnScreenAndStoreInputInSi()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 OnDialog(Of Options_frm)(Sub(dialog)
                                              ' Index 1 is the US unit system.
                                              dialog.ProgramUnitSystem_combo.SelectedIndex = 1
                                              dialog.OK_But.PerformClick()
                                          End Sub)
                 main.IDM_TOOLS_OPTIONS.PerformClick()
                 ' The labels switch to Fahrenheit and BTU/s, and TE 0 degC is shown as 32.
                 Assert.Equal({"F", "F", "BTU/s"}, {main.TEunit_label.Text, main.TCunit_label.Text, main.QEunit_label.Text})
                 Assert.Equal("32", main.EvapTemp_text.Text)
                 TypeInto(main.EvapTemp_text, "14")
                 ' 14 F is stored in SI: (14 - 32) × 5 / 9 = -10 degC, checked to 6 decimal
                 ' places.
                 Assert.Equal(-10, GlobalData_mod.Project.TE, 6)
                 main.Calculate_but.PerformClick()
                 Assert.StartsWith("TK20 -  QE = 17976 BTU/h", main.Result_tree.Nodes(0).Text)

                 Dim stored As New SelbeDor.dbProgramOptions_cls
                 ' The chosen unit system is saved both as its index and as its name.
                 stored.ReadFromFile(CurDir() & "\opt.dco", "options")
                 Assert.Equal("1", stored.GetColumn("opt_code", "PROGUNIT_I")("opt_value"))
                 Assert.Equal("US", stored.GetColumn("opt_code", "PROGUNIT_S")("opt_value"))
             End Sub)
    End Sub

End Class
