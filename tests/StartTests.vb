''' <summary>
''' Tests program start-up on the UI thread by starting the program and checking the main form. One
''' test checks the refrigerant, group, mode and power lists and the captions, then switches to
''' single-point mode to see the compressor list. The other deletes the compressor catalogue and
''' expects the exit message and a disposed form.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartOpensTheMainWindowWithTheCatalogueInTheStoredLanguage()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 Assert.True(main.Visible)
                 Assert.Equal({"R404A", "R134A", "R22", "R407C"}, main.Refrigerant_combo.Items.Cast(Of String)())
                 Assert.Equal({"TK", "HEK"}, main.CompressorGroup_combo.Items.Cast(Of String)())
                 Assert.Equal({"Selection", "Single point", "Tabulation"}, main.CalculationMode_combo.Items.Cast(Of String)())
                 Assert.Equal(5, main.Power_combo.Items.Count)
                 Assert.Equal("Liquid subcooling", main.Subcooling_combo.Text)
                 Assert.Equal("Calculate", main.Calculate_but.Text)
                 ' The compressor list is checked only after switching to single-point mode; the
                 ' expected names all start with TK, the first group.
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.SingleCalc
                 Assert.Equal({"TK10", "TK15", "TK20"}, main.Compressor_combo.Items.Cast(Of String)())
             End Sub)
    End Sub

    <Fact>
    Public Sub StartWithoutACatalogueShowsItsMessageAndEnds()
        OnUI(Sub()
                 Dim folder As String = NewDataFolder()
                 ' Deleting this catalogue file from the new data folder leaves start-up with no
                 ' compressor data to find.
                 IO.File.Delete(Path.Combine(folder, "cplb", "compressor_hfc_hcfc.cdb"))
                 Dim message As String = Nothing
                 ' The handler stores the shown text so the exact exit message can be checked
                 ' below.
                 OnMessageBox("OK", Sub(text) message = text)
                 Dim main As Form1 = StartProgram(True)
                 Assert.Equal("No compressor data files detected - exiting program", message)
                 Assert.True(main.IsDisposed)
             End Sub)
    End Sub

End Class
