''' <summary>
''' Drives the main form through a selection and checks what selecting a result, the detail buttons
''' and the Help menu produce: the detail grid, the limit rows kept in the diagram's Tag, the option
''' list, the logo, the picture, accessories and large-diagram dialogs, the voltage labels, the info
''' buttons, the about text and the database update. Each test runs inside OnUI and starts the
''' program from a fresh data folder. Before clicking a button that opens a modal dialog, each test
''' registers an OnDialog, OnFileDialog or OnMessageBox answer, because PerformClick returns only
''' once that dialog has closed.
''' </summary>
Public Class DetailTests

    ''' <summary>
    ''' A selection at TE 0 and TC 40 lists TK10, TK15 and HEK15 and selects HEK15.
    ''' </summary>
    Private Shared Function Selection() As Form1
        ' StartProgram leaves the form in its start mode with the default inputs, and Calculate
        ' fills Result_tree; in the tests below, Nodes(0) is TK10 and Nodes(2) is HEK15.
        Dim main As Form1 = StartProgram()
        main.Calculate_but.PerformClick()
        Return main
    End Function

    <Fact>
    Public Sub SelectingAResultFillsTheDetailsDrawsTheLimitsAndShowsTheLogoOfACertifiedCompressor()
        OnUI(Sub()
                 Dim main As Form1 = Selection()
                 ' Right after Calculate, the last listed result is the active one, and without
                 ' its certificate no logo is shown yet.
                 Assert.Equal("HEK15", GlobalData_mod.ActCalcResult("CompressorName"))
                 Assert.Null(main.ASERCOM_pic.Image)

                 ' Setting SelectedNode raises the tree's selection handler, which fills the grid,
                 ' the logo, the diagram's Tag and optionlist before the next line runs, so no
                 ' pumping is needed.
                 main.Result_tree.SelectedNode = main.Result_tree.Nodes(0)
                 Dim detail As DataTable = CType(main.Detail_grid.DataSource, DataTable)
                 ' The grid is bound to a DataTable with text and value columns; the rows come in
                 ' this fixed order, and value holds the figure as text, e.g. 7.2 for the swept
                 ' volume.
                 Assert.Equal({"Cylinders", "Bore", "Stroke", "Swept volume (50Hz)", "Suction valve", "Discharge valve", "Oil charge", "Net weight"}, detail.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("text"))))
                 Assert.Equal({"2", "40", "33", "7.2", "16", "12", "1", "55"}, detail.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("value"))))
                 Assert.NotNull(main.ASERCOM_pic.Image)
                 ' The small diagram keeps the limit rows it draws in its Tag; TK10 has four, and
                 ' all of them belong to TK10 and not to the other results of the selection.
                 Dim limits As DataRow() = CType(main.OperatingLimits_pic.Tag, DataRow())
                 Assert.Equal(4, limits.Length)
                 Assert.All(limits, Sub(r) Assert.Equal("TK10", r("compr")))
                 ' optionlist is rebuilt per selected compressor, and the codes keep this order,
                 ' which the accessories test later relies on row by row.
                 Assert.Equal({"A01", "A02", "V01", "V03", "V02", "N01", "N02"}, main.optionlist.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("code"))))

                 ' the logo goes with a compressor without the certificate, and with a calculation that finds nothing
                 main.Result_tree.SelectedNode = main.Result_tree.Nodes(2)
                 Assert.Null(main.ASERCOM_pic.Image)
                 ' Reselecting TK10 shows the logo again, so the clearing seen next comes from the
                 ' empty calculation and not from the earlier selection.
                 main.Result_tree.SelectedNode = main.Result_tree.Nodes(0)
                 ' TypeInto leaves the box as a user would, so the new capacity is taken before
                 ' Calculate runs.
                 TypeInto(main.SelectionCapacity_box, "500")
                 main.Calculate_but.PerformClick()
                 Assert.Null(main.ASERCOM_pic.Image)
             End Sub)
    End Sub

    <Fact>
    Public Sub CompressorSizeOpensThePictureAndNothingWhereThePictureIsMissing()
        OnUI(Sub()
                 Dim main As Form1 = Selection()
                 Dim shown As New List(Of String)
                 Dim picture As Image = Nothing
                 ' The answer records each Picture_frm that opens and keeps its image; if none
                 ' opens, shown stays empty.
                 OnDialog(Of Picture_frm)(Sub(dialog)
                                              shown.Add(dialog.Text)
                                              picture = dialog.Picture_Box.Image
                                              dialog.Close()
                                          End Sub)
                 ' HEK15 has no picture in cppic
                 main.CompressorSize_but.PerformClick()
                 ' The first click opened nothing, so the timer is still armed and the same answer
                 ' serves the click on TK10 below.
                 Assert.Empty(shown)

                 main.Result_tree.SelectedNode = main.Result_tree.Nodes(0)
                 main.CompressorSize_but.PerformClick()
                 ' The dialog's title is the compressor's name.
                 Assert.Equal({"TK10"}, shown)
                 Assert.NotNull(picture)
             End Sub)
    End Sub

    <Fact>
    Public Sub AccessoriesListTheOptionsOfTheSelectedCompressor()
        OnUI(Sub()
                 Dim main As Form1 = Selection()
                 main.Result_tree.SelectedNode = main.Result_tree.Nodes(0)
                 Dim compressor As String = Nothing
                 Dim lines As String() = Nothing
                 OnDialog(Of Accessories_frm)(Sub(dialog)
                                                  compressor = dialog.Compressor_box.Text
                                                  ' Each grid row is joined as name|status; an empty
                                                  ' status cell gives the trailing bar seen on the
                                                  ' last two rows.
                                                  lines = dialog.Accessory_grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(0).Value) & "|" & Convert.ToString(r.Cells(1).Value)).ToArray()
                                                  dialog.Close()
                                              End Sub)
                 main.CompressorAccessories_but.PerformClick()
                 Assert.Equal("TK10", compressor)
                 Assert.Equal({"Oil sight glass|Standard", "Crankcase heater|Optional", "380-420 V / 3 / 50 Hz|Standard", "440-480 V / 3 / 60 Hz|Standard",
                               "220-240 V / 3 / 50 Hz|Optional", "Rotalock suction and discharge valves|", "Anti-vibration mounts|"}, lines)
             End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickOnTheDiagramOpensTheLargeDiagram()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 ' SingleCalc computes one point for the compressor shown at start, which the
                 ' title asserted below names as TK10 with R404A.
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.SingleCalc
                 main.Calculate_but.PerformClick()
                 ' repaints of the small diagram each redraw it once
                 For repaint As Integer = 1 To 3
                     main.OperatingLimits_pic.Refresh()
                     Pump(100)
                 Next
                 ' paintdelay is a private timer of Form1; the Tick delegate is read by reflection
                 ' from the first EventHandler field of Timer, and a single entry shows the
                 ' repaints did not add a handler each time.
                 Dim paintdelay As Windows.Forms.Timer = CType(GetType(Form1).GetField("paintdelay", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main), Windows.Forms.Timer)
                 Dim tick As EventHandler = CType(GetType(Windows.Forms.Timer).GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).First(Function(f) f.FieldType Is GetType(EventHandler)).GetValue(paintdelay), EventHandler)
                 Assert.Single(tick.GetInvocationList())

                 Dim title As String = Nothing
                 Dim points As Integer
                 Dim redrawn As Boolean
                 OnDialog(Of LargeOperatingLimits_frm)(Sub(dialog)
                                                           ' The large form opens with the plain title and sets
                                                           ' the compressor and refrigerant into it when it
                                                           ' draws, so the wait ends when the title changes.
                                                           PumpUntil(Function() dialog.Text <> "Operating limits")
                                                           title = dialog.Text
                                                           points = dialog.points.Length + dialog.pointssp.Length
                                                           ' a repaint, as after the window was covered, draws the diagram again
                                                           dialog.Text = ""
                                                           dialog.OperatingLimits_pic.Refresh()
                                                           Pump(800)
                                                           ' Blanking the title first makes this comparison
                                                           ' true only if the repaint set the title again.
                                                           redrawn = dialog.Text = title
                                                           dialog.Close()
                                                       End Sub)
                 ' DoubleClick calls the protected OnDoubleClick by reflection, which raises the
                 ' event without a mouse.
                 DoubleClick(main.OperatingLimits_pic)
                 Assert.Equal("Operating limits TK10, R404A", title)
                 ' four limit rows and the five points of the two special lines of group TK
                 Assert.Equal(9, points)
                 Assert.True(redrawn)
             End Sub)
    End Sub

    <Fact>
    Public Sub StandardVoltageLabelsFollowTheCompressor()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.SingleCalc
                 ' Setting the mode fills the labels for the start compressor; the third label
                 ' depends on the compressor, so TK10 shows the 60 Hz supply.
                 Assert.Equal({"Standard", "380-420 V / 3 / 50 Hz", "440-480 V / 3 / 60 Hz"}, {main.StdPower_label.Text, main.StandardPower_label.Text, main.StandardPower2_label.Text})
                 ' Assigning SelectedItem raises the combo's change handler at once, so the labels
                 ' are already updated on the next line.
                 main.Compressor_combo.SelectedItem = "TK15"
                 Assert.Equal({"Standard", "380-420 V / 3 / 50 Hz", "220-240 V / 3 / 50 Hz"}, {main.StdPower_label.Text, main.StandardPower_label.Text, main.StandardPower2_label.Text})
             End Sub)
    End Sub

    <Fact>
    Public Sub R407CAndAtexInfoAppearWhereTheyApplyAndNameTheDocumentOfTheLanguage()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.SingleCalc
                 Assert.False(main.R407Cinfo_but.Visible)
                 Assert.False(main.ATEXinfo_but.Visible)
                 main.CompressorGroup_combo.SelectedItem = "HEK"
                 Assert.True(main.ATEXinfo_but.Visible)
                 ' Clicking an info button only has to return without throwing here; the documents
                 ' they name are checked for existence below.
                 main.ATEXinfo_but.PerformClick()
                 main.Refrigerant_combo.SelectedItem = "R407C"
                 Assert.True(main.R407Cinfo_but.Visible)
                 main.R407Cinfo_but.PerformClick()

                 ' locitems holds one row per language, keyed by kolonne; Single fails if English
                 ' is missing or doubled, and the doc columns name files inside the data folder
                 ' that StartProgram made current.
                 Dim english As DataRow = GlobalData_mod.LanguageNames.locitems.Select("kolonne = 'English'").Single()
                 Assert.True(IO.File.Exists(CurDir() & "\R407Cinfo\" & CStr(english("R407Cdoc"))))
                 Assert.True(IO.File.Exists(CurDir() & "\ATEXinfo\" & CStr(english("ATEXdoc"))))
             End Sub)
    End Sub

    <Fact>
    Public Sub AboutOpensWithItsText()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 Dim text As String = Nothing
                 OnDialog(Of About_frm)(Sub(dialog)
                                            text = dialog.Label1.Text
                                            dialog.Close()
                                        End Sub)
                 main.IDM_HELP_ABOUT.PerformClick()
                 ' The label text is compared whole, so any change to the form's about text fails
                 ' this test.
                 Assert.Equal("LanriZa version 1.0.2 September 2010", text)
             End Sub)
    End Sub

    <Fact>
    Public Sub UpdateDatabaseCopiesTheChosenFileIntoCplbAndOffersToClose()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 ' what the installer writes
                 Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\LanriZa.exe").SetValue("Path", CurDir() & "\")
                 ' A GUID name keeps the chosen file apart from other runs, and plain text content
                 ' lets the copy be compared exactly.
                 Dim chosen As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".cdb")
                 IO.File.WriteAllText(chosen, "new catalogue")
                 Dim message As String = Nothing
                 ' The file answer is registered first because the file dialog opens first; each
                 ' timer matches only its own dialog kind, DialogForm or MessageBoxForm.
                 OnFileDialog(chosen, "Open")
                 OnMessageBox("No", Sub(t) message = t)
                 main.IDM_HELP_UPDATE_DB.PerformClick()
                 ' The registry Path points at the current data folder, so the copy is expected in
                 ' its cplb folder under the fixed catalogue name.
                 Assert.Equal("new catalogue", IO.File.ReadAllText(Path.Combine(CurDir(), "cplb", "compressor_hfc_hcfc.cdb")))
                 Assert.Equal("The database has been updated. Close the program now?", message)
                 ' Answering No leaves the program open.
                 Assert.False(main.IsDisposed)
             End Sub)
    End Sub

End Class
