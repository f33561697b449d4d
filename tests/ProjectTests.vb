''' <summary>
''' Checks the project file round trip and the language switch through the main form's menus. Save
''' As writes a file that Open reads back into the controls and into GlobalData_mod.Project, Save
''' rewrites it, and Exit asks about unsaved changes. A language chosen from the menu has to survive
''' a restart from the same data folder. File dialogs and message boxes are answered by timers
''' registered just before the menu click that opens them.
''' </summary>
Public Class ProjectTests

    <Fact>
    Public Sub SaveAsWritesAProjectFromTheTemplateThatOpenReadsBack()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.SingleCalc
                 ' Each choice differs from the start values, so the round trip shows the values
                 ' were read back and not left over.
                 main.Refrigerant_combo.SelectedItem = "R134A"
                 main.Compressor_combo.SelectedItem = "TK20"
                 main.Power_combo.SelectedIndex = 1
                 TypeInto(main.Customer_text, "Frigo Srl")
                 TypeInto(main.EvapTemp_text, "-5")
                 ' Unchecking StandardOP enables dT3, which the later asserts use to see that this
                 ' state came back with the file.
                 main.StandardOP_check.CheckState = CheckState.Unchecked
                 Dim file As String = Path.Combine(CurDir(), "job.dca")
                 OnFileDialog(file, "Save")
                 main.IDM_FILE_SAVEAS.PerformClick()
                 Assert.True(IO.File.Exists(file))
                 ' After saving, the title carries the file's full path.
                 Assert.Equal("LanriZa - " & file, main.Text)

                 ' New resets the inputs, and R404A is picked so that Open has to change the
                 ' refrigerant back.
                 main.IDM_FILE_NEW.PerformClick()
                 Assert.Equal("", main.Customer_text.Text)
                 Assert.Equal("0", main.EvapTemp_text.Text)
                 Assert.False(main.dT3_text.Enabled)
                 main.Refrigerant_combo.SelectedItem = "R404A"

                 OnFileDialog(file, "Open")
                 main.IDM_FILE_OPEN.PerformClick()
                 Assert.Equal("Frigo Srl", main.Customer_text.Text)
                 Assert.Equal("-5", main.EvapTemp_text.Text)
                 Assert.False(main.StandardOP_check.Checked)
                 Assert.True(main.dT3_text.Enabled)
                 ' Power_combo index 1 comes back as its text here and as PowerSupply 1 in
                 ' Project.
                 Assert.Equal({"R134A", "TK", "TK20", "220-240 V / 3 / 50 Hz"}, {main.Refrigerant_combo.Text, main.CompressorGroup_combo.Text, main.Compressor_combo.Text, main.Power_combo.Text})
                 With GlobalData_mod.Project
                     Assert.Equal({"R134A", "TK", "TK20", "1", "-5"}, {.Ref, .CompressorGroup, .Compressor, CStr(.PowerSupply), CStr(.TE)})
                 End With
                 ' a Save straight after writes the same values back
                 main.IDM_FILE_SAVE.PerformClick()
                 Dim saved As New SelbeDor.dbProjectFile_cls
                 saved.ReadFromFile(file, "project")
                 ' The project file is a table of pcode and pstr pairs; each code's pstr must
                 ' match what was set above.
                 Assert.Equal({"1", "R134A", "TK20", "TK", "-5", "1", "False"}, {"MODE", "REF", "COMPRESSOR", "COMPRESSORGROUP", "TE", "POWERSUPPLY", "STDCALC"}.Select(Function(c) CStr(saved.GetColumn("pcode", c)("pstr"))))
             End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesToTheProjectFileAndExitAsksToSaveChanges()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 Dim file As String = Path.Combine(CurDir(), "job.dca")
                 OnFileDialog(file, "Save")
                 main.IDM_FILE_SAVEAS.PerformClick()
                 TypeInto(main.Customer_text, "Frigo Spa")
                 ' Save writes to the file named by Save As without a dialog, so no file answer is
                 ' registered.
                 main.IDM_FILE_SAVE.PerformClick()
                 Dim saved As New SelbeDor.dbProjectFile_cls
                 saved.ReadFromFile(file, "project")
                 Assert.Equal("Frigo Spa", saved.GetColumn("pcode", "CUSTOMER")("pstr"))

                 ' A change after the Save makes the project unsaved again, so Exit asks.
                 TypeInto(main.Customer_text, "Frigo Srl")
                 Dim question As String = Nothing
                 OnMessageBox("No", Sub(text) question = text)
                 main.IDM_FILE_EXIT.PerformClick()
                 Assert.Equal("Save changes ?", question)
                 ' Answering No ends the program without saving and disposes the form.
                 Assert.True(main.IsDisposed)
             End Sub)
    End Sub

    <Fact>
    Public Sub LanguageMenuSwitchesTheTextsAndKeepsThemForTheNextStart()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 ' The language menu holds one item per language, found here by its text.
                 main.IDM_QUESTION.MenuItems.Cast(Of MenuItem).Single(Function(m) m.Text = "Italiano").PerformClick()
                 Assert.Equal("Calcola", main.Calculate_but.Text)
                 Assert.Equal("Selezione", main.CalculationMode_combo.Text)
                 main.Dispose()

                 ' StartProgram(True) reuses the same data folder, so the new form must read the
                 ' chosen language back from its files.
                 main = StartProgram(True)
                 Assert.Equal("Calcola", main.Calculate_but.Text)
                 Assert.Equal("Lingua", main.IDM_QUESTION.Text)

                 ' Options shows the menu's choice and switches back to the other language
                 Dim shown As String = Nothing
                 OnDialog(Of Options_frm)(Sub(dialog)
                                              shown = dialog.ProgramLanguage_combo.Text
                                              ' OK applies the chosen language to the main form at
                                              ' once.
                                              dialog.ProgramLanguage_combo.SelectedItem = "English"
                                              dialog.OK_But.PerformClick()
                                          End Sub)
                 main.IDM_TOOLS_OPTIONS.PerformClick()
                 Assert.Equal("Italiano", shown)
                 Assert.Equal("Calculate", main.Calculate_but.Text)
             End Sub)
    End Sub

End Class
