' Shows a compressor's calculated performance as a grid: one row per evaporating temperature TE
' and one column per condensing temperature TC, in 5-degree steps. The grid also prints as a
' two-page report. On load, InitializeLocalResult scans CalcResult for the temperature range,
' builds the empty on-screen table LocalResult and calls SetPrintTables to fill five print tables.
' SetCombo then selects the first quantity, which raises the combo handler that refills
' LocalResult with that quantity. On print, PrintTabResult is called once per page and uses the
' nopage counter to draw page 1 and then page 2 from the prefilled print tables.
Imports System
Imports System.ComponentModel
Imports LanriZa.GlobalFunction
Imports System.Drawing.Printing
Imports LanriZa.GlobalData_mod

Public Class TabResult_frm

    Public CalcResult As DataTable
    ''' <summary>
    ''' Unit switch for the on-screen grid and combo labels; siunits_print below controls the
    ''' printed tables and page headings. The two are read independently, so screen and paper can
    ''' use different unit systems.
    ''' </summary>
    Public siunits_prog As Boolean
    Public siunits_print As Boolean
    ''' <summary>
    ''' Bound to Result_grid. Column 0 is "TE" and columns 1..iTCmax hold one TC each; the combo
    ''' handler clears and refills its rows for each selected quantity.
    ''' </summary>
    Dim LocalResult As New DataTable
    ''' <summary>
    ''' The five print tables share LocalResult's column layout and are filled once in
    ''' SetPrintTables. They hold evaporator capacity, power, compressor capacity, current and mass
    ''' flow.
    ''' </summary>
    Dim LocalResultQE As New DataTable
    Dim localResultP As New DataTable
    Dim localResultQEcomp As New DataTable
    Dim localResultI As New DataTable
    Dim localResultG As New DataTable


    ''' <summary>
    ''' Temperature extremes as stored in CalcResult, with no unit conversion. Every grid point is
    ''' derived from TEmin or TCmin plus multiples of 5.
    ''' </summary>
    Dim TEmin As Double
    Dim TEmax As Double
    Dim TCmin As Double
    Dim TCmax As Double
    ''' <summary>
    ''' Number of 5-degree steps on each axis, counting both ends.
    ''' </summary>
    Dim iTEmax As Integer
    Dim iTCmax As Integer
    ''' <summary>
    ''' Index order matches the order of the combo entries in SetCombo: evaporator capacity,
    ''' compressor capacity, power, current, mass flow.
    ''' </summary>
    Dim units_si() As String = {"W", "W", "kW", "Amp", "kg/hr"}
    Dim units_us() As String = {"BTU/h", "BTU/h", "BTU/s", "Amp", "lb/hr"}

    ''' <summary>
    ''' Page counter read by PrintTabResult. It is reset to 0 before each print job so the first
    ''' callback draws page 1.
    ''' </summary>
    Dim nopage As Integer

    ''' <summary>
    ''' InitializeLocalResult must run first: SetCombo sets SelectedIndex, which fires the combo
    ''' handler, and that handler needs LocalResult's columns and iTEmax/iTCmax to exist.
    ''' </summary>
    Private Sub TabResult_frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeLocalResult()
        SetCombo()
    End Sub

    Private Sub InitializeLocalResult()
        ' setting the range of temperature
        TEmin = 100.0#
        ' The starting values are only overwritten by real data when temperatures lie between -100
        ' and 100. A TE above 100, for example, never drops below the initial TEmin of 100.
        TEmax = -100.0#
        TCmin = 100.0#
        TCmax = -100.0#
        ' Every row counts toward the range, including rows whose OplimitOK is false, so the grid
        ' also spans points that will show blank.
        For Each rowResult As DataRow In CalcResult.Rows
            If CType(rowResult.Item("TE"), Double) > TEmax Then
                TEmax = CType(rowResult.Item("TE"), Double)
            End If

            If CType(rowResult.Item("TE"), Double) < TEmin Then
                TEmin = CType(rowResult.Item("TE"), Double)
            End If

            If CType(rowResult.Item("TC"), Double) > TCmax Then
                TCmax = CType(rowResult.Item("TC"), Double)
            End If
            If CType(rowResult.Item("TC"), Double) < TCmin Then
                TCmin = CType(rowResult.Item("TC"), Double)
            End If
        Next
        ' setting the interval 5 deg
        iTEmax = CInt((TEmax - TEmin) / 5) + 1
        ' Example: TE from -25 to 10 gives CInt(35 / 5) + 1 = 8 rows, and TC from 30 to 55 gives 6
        ' columns. A span that is not a multiple of 5 is rounded by CInt, so the last grid point
        ' may not reach the maximum: a span of 12 gives CInt(2.4) + 1 = 3 points at min, min+5 and
        ' min+10.
        iTCmax = CInt((TCmax - TCmin) / 5) + 1

        With LocalResult
            .Columns.Add("TE")
            ' Element 0 holds the TE label and elements 1..iTCmax are the blank cells, one per TC
            ' column.
            Dim row(iTCmax) As String
            For ic As Integer = 1 To iTCmax
                ' Column headers follow the screen unit setting. The TC values themselves stay in
                ' stored units so they can be matched against CalcResult later.
                If Not siunits_prog Then
                    .Columns.Add("TC=" & calcSItoUS(TCmin + 5 * (ic - 1), UnitTypes.T).ToString("0"))
                Else
                    .Columns.Add("TC=" & (TCmin + 5 * (ic - 1)).ToString("0"))
                End If
                row(ic) = ""
            Next
            ' These rows are only placeholders. The combo handler clears them and adds converted,
            ' filled rows once SetCombo selects an entry.
            For ie As Integer = 1 To iTEmax
                row(0) = (TEmin + 5 * (ie - 1)).ToString("0")
                .Rows.Add(row)
            Next
        End With

        ' Must run after the columns exist, because it copies LocalResult's structure.
        SetPrintTables()

        ' display result
        Result_grid.DataSource = LocalResult
    End Sub

    ''' <summary>
    ''' Fills the five print tables in a single pass over the grid. Each cell is looked up in
    ''' CalcResult by TE and TC and converted to the print unit system. Cells with no matching
    ''' result, or with OplimitOK false, stay blank.
    ''' </summary>
    Private Sub SetPrintTables()
        ' Copy takes both the columns and the placeholder rows. The headers are renamed next
        ' because the print units may differ from the screen units.
        LocalResultQE = LocalResult.Copy()
        ' column formatting load
        With LocalResultQE
            For i As Integer = 1 To iTCmax
                If Not siunits_print Then
                    .Columns(i).ColumnName = "TC=" & calcSItoUS(TCmin + 5 * (i - 1), UnitTypes.T).ToString("0")
                Else
                    .Columns(i).ColumnName = "TC=" & (TCmin + 5 * (i - 1)).ToString("0")
                End If
            Next
        End With
        ' Taken after the renaming, so all five tables carry the print-unit headers.
        localResultP = LocalResultQE.Copy()
        localResultQEcomp = LocalResultQE.Copy()
        localResultI = LocalResultQE.Copy()
        localResultG = LocalResultQE.Copy()
        ' Only the structure is kept; the rows are rebuilt below with real values.
        LocalResultQE.Rows.Clear()
        localResultP.Rows.Clear()
        localResultQEcomp.Rows.Clear()
        localResultI.Rows.Clear()
        localResultG.Rows.Clear()
        Dim TE As Double
        Dim TC As Double
        ' One reusable buffer per table, sized to the shared column count. Rows.Add copies the
        ' values into a new DataRow, so overwriting the buffer on the next TE does not change rows
        ' already added.
        Dim rowQE(LocalResult.Columns.Count - 1) As String
        Dim rowP(LocalResult.Columns.Count - 1) As String
        Dim rowQEk(LocalResult.Columns.Count - 1) As String
        Dim rowI(LocalResult.Columns.Count - 1) As String
        Dim rowG(LocalResult.Columns.Count - 1) As String
        Dim tempValue As Double
        For ie As Integer = 1 To iTEmax
            ' TE and TC are rebuilt in stored units so they compare equal to CalcResult's values.
            ' They are converted only when written as labels.
            TE = TEmin + (ie - 1) * 5
            If Not siunits_print Then
                rowQE(0) = calcSItoUS(TE, UnitTypes.T).ToString("0")
                rowP(0) = calcSItoUS(TE, UnitTypes.T).ToString("0")
                rowQEk(0) = calcSItoUS(TE, UnitTypes.T).ToString("0")
                rowI(0) = calcSItoUS(TE, UnitTypes.T).ToString("0")
                rowG(0) = calcSItoUS(TE, UnitTypes.T).ToString("0")
            Else
                rowQE(0) = TE.ToString("0")
                rowP(0) = TE.ToString("0")
                rowQEk(0) = TE.ToString("0")
                rowI(0) = TE.ToString("0")
                rowG(0) = TE.ToString("0")
            End If

            For ic As Integer = 1 To LocalResult.Columns.Count - 1
                TC = TCmin + (ic - 1) * 5
                ' Start each cell blank, so a point with no matching result prints as empty.
                rowQE(ic) = "" : rowP(ic) = "" : rowQEk(ic) = "" : rowI(ic) = "" : rowG(ic) = ""
                ' Linear scan of all results for every cell, with exact Double equality on TE and
                ' TC. If two rows match the same point, the last one wins.
                For Each rowResult As Object In CalcResult.Rows
                    If TE = CType(rowResult.Item("TE"), Double) And TC = CType(rowResult.Item("TC"), Double) Then
                        If Not CType(rowResult.Item("OplimitOK"), Boolean) Then
                            rowQE(ic) = ""
                            rowP(ic) = ""
                            rowQEk(ic) = ""
                            rowI(ic) = ""
                            rowG(ic) = ""
                        Else
                            tempValue = ToDouble(CType(rowResult.Item("QE"), String))
                            If Not siunits_print Then
                                tempValue = calcSItoUS(tempValue, UnitTypes.W)
                            End If
                            rowQE(ic) = ToStringDec(tempValue, 0)

                            tempValue = ToDouble(CType(rowResult.Item("P"), String))
                            If Not siunits_print Then
                                tempValue = calcSItoUS(tempValue, UnitTypes.Q)
                            End If
                            ' Power is divided by 1000 before formatting, so 2350 is written as
                            ' "2.35", matching the kW or BTU/s heading.
                            rowP(ic) = ToStringDec(tempValue / 1000, 2)

                            tempValue = ToDouble(rowResult.item("QE_k"))
                            If Not siunits_print Then
                                tempValue = calcSItoUS(tempValue, UnitTypes.W)
                            End If
                            rowQEk(ic) = ToStringDec(tempValue, 0)

                            ' Multiplied by 3600 before conversion, matching the per-hour unit in
                            ' the printed heading.
                            tempValue = ToDouble(rowResult.item("G")) * 3600
                            If Not siunits_print Then
                                tempValue = calcSItoUS(tempValue, UnitTypes.G)
                            End If
                            rowG(ic) = ToStringDec(tempValue, 2)

                            tempValue = ToDouble(rowResult.item("I"))
                            If Not siunits_print Then
                                tempValue = calcSItoUS(tempValue, UnitTypes.I)
                            End If
                            rowI(ic) = ToStringDec(tempValue, 2)

                        End If
                    End If
                Next
            Next
            ' Each TE row is added to all five tables at once, so the row order is identical
            ' across them.
            LocalResultQE.Rows.Add(rowQE)
            localResultP.Rows.Add(rowP)
            localResultQEcomp.Rows.Add(rowQEk)
            localResultG.Rows.Add(rowG)
            localResultI.Rows.Add(rowI)
        Next
    End Sub

    ''' <summary>
    ''' Fills the quantity selector with localized labels plus units chosen by siunits_prog. Entry
    ''' positions must match the Case numbers in the combo handler.
    ''' </summary>
    Private Sub SetCombo()
        Dim units() As String
        If siunits_prog Then
            units = units_si
        Else
            units = units_us
        End If

        With ViewMode_combo
            With .Items
                .Clear()
                .Add(GetLanguageText("COOLINGCAPACITY") & " - " & GetLanguageText("ATEVAPORATOR") & " [" & units(0) & "]")
                .Add(GetLanguageText("COOLINGCAPACITY") & " - " & GetLanguageText("ATCOMPRESSOR") & " [" & units(1) & "]")
                .Add(GetLanguageText("POWERCONSUMPTION") & " [" & units(2) & "]")
                .Add(GetLanguageText("ABSORBEDCURRENT") & " [" & units(3) & "]")
                .Add(GetLanguageText("MASSFLOW") & " [" & units(4) & "]")
            End With
            ' Changing the index from -1 to 0 raises SelectedIndexChanged, which performs the
            ' first real fill of the grid.
            .SelectedIndex = 0
        End With

    End Sub

    ''' <summary>
    ''' Rebuilds the grid rows for the quantity chosen in the combo, using screen units. The lookup
    ''' and blanking rules are the same as in SetPrintTables, but only one value is written per
    ''' cell.
    ''' </summary>
    Private Sub ViewMode_combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewMode_combo.SelectedIndexChanged

        ' Only rows are cleared; the columns and their headers built at load stay in place.
        LocalResult.Rows.Clear()
        Dim TE As Double
        Dim TC As Double
        ' One buffer reused for every row, which works because Rows.Add copies the values.
        Dim row() As String = New String(LocalResult.Columns.Count - 1) {}
        Dim value As Double
        For ie As Integer = 1 To iTEmax
            TE = TEmin + (ie - 1) * 5
            ' The TE label is converted for display only; TE itself stays in stored units for the
            ' matching below.
            If Not siunits_prog Then
                row(0) = calcSItoUS(TE, UnitTypes.T).ToString("0")
            Else
                row(0) = TE.ToString("0")
            End If

            For ic As Integer = 1 To LocalResult.Columns.Count - 1
                TC = TCmin + (ic - 1) * 5
                ' A point without a result stays blank.
                row(ic) = ""
                For Each rowResult As DataRow In CalcResult.Rows
                    ' Exact equality against stored values, so a result whose temperature is off
                    ' the 5-degree grid never appears.
                    If TE = CType(rowResult.Item("TE"), Double) And TC = CType(rowResult.Item("TC"), Double) Then
                        If Not CType(rowResult.Item("OplimitOK"), Boolean) Then
                            row(ic) = ""
                        Else
                            ' Indices 0..4 follow the entry order added in SetCombo. Any other
                            ' index leaves the cell blank.
                            Select Case ViewMode_combo.SelectedIndex
                                Case 0
                                    ' coolingcapacity
                                    value = ToDouble(rowResult.Item("QE"))
                                    If Not siunits_prog Then
                                        value = calcSItoUS(value, UnitTypes.W)
                                    End If
                                    row(ic) = ToStringDec(value, 0)
                                Case 1
                                    ' coolingcapacity
                                    value = ToDouble(rowResult.Item("QE_k"))
                                    If Not siunits_prog Then
                                        value = calcSItoUS(value, UnitTypes.W)
                                    End If
                                    row(ic) = ToStringDec(value, 0)
                                Case 2
                                    ' power consumption
                                    value = ToDouble(rowResult.Item("P"))
                                    If Not siunits_prog Then
                                        value = calcSItoUS(value, UnitTypes.Q)
                                    End If
                                    ' Same kW scaling as the printed table: 1500 becomes "1.50".
                                    row(ic) = ToStringDec(value / 1000, 2)

                                Case 3
                                    ' absorbed current
                                    value = ToDouble(rowResult.Item("I"))
                                    If Not siunits_prog Then
                                        value = calcSItoUS(value, UnitTypes.I)
                                    End If
                                    row(ic) = ToStringDec(value, 2)
                                Case 4
                                    ' mass flow
                                    value = ToDouble(rowResult.Item("G"))
                                    If Not siunits_prog Then
                                        value = calcSItoUS(value, UnitTypes.G)
                                    End If
                                    ' Here the unit conversion comes first and the scaling by 3600
                                    ' afterwards, whereas SetPrintTables multiplies before
                                    ' converting.
                                    row(ic) = ToStringDec(value * 3600, 2)
                            End Select
                        End If
                    End If
                Next
            Next
            LocalResult.Rows.Add(row)
        Next

    End Sub

    ''' <summary>
    ''' Prints the two-page report on the printer chosen in the dialog. If the dialog is cancelled,
    ''' nothing is printed.
    ''' </summary>
    Private Sub Print_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_but.Click

        Dim printDialogCustom As New PrintDialog
        Dim printDocuCustom As New PrintDocument

        If printDialogCustom.ShowDialog = DialogResult.OK Then
            printDocuCustom.PrinterSettings = printDialogCustom.PrinterSettings
            ' PrintDocument raises PrintPage repeatedly until a handler sets HasMorePages to
            ' False. Resetting nopage here makes every job start again at page 1.
            AddHandler printDocuCustom.PrintPage, AddressOf PrintTabResult
            nopage = 0
            Try
                printDocuCustom.Print()
            Finally
                printDocuCustom.Dispose()
            End Try
        End If
    End Sub

    ' print
    Private Sub PrintTabResult(ByVal sender As Object, ByVal ev As PrintPageEventArgs)

        ' Page 1 sets HasMorePages to True and page 2 sets it to False, so each job produces
        ' exactly two pages. The counter advances after drawing.
        Select Case nopage
            Case 0
                PrintPage1(ev)
            Case 1
                PrintPage2(ev)
        End Select
        nopage += 1
    End Sub

    ''' <summary>
    ''' Draws the page frame, logo, title, compressor data and operating conditions, then two
    ''' tables: evaporator capacity from LocalResultQE and power from localResultP.
    ''' </summary>
    Private Sub PrintPage1(ByVal ev As PrintPageEventArgs)


        Dim space, linefeed, widthCol, heightRow As Integer
        Dim fontPrint As New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel, 0)
        Dim widthline, heightimage As Integer
        Dim fontTitle As New Font("Arial", 18, FontStyle.Regular, GraphicsUnit.Pixel, 0)
        Dim rectImage As Rectangle

        Dim unitsSI() As String = {"W", "kW"}
        Dim unitsUS() As String = {"BTU/h", "BTU/s"}
        Dim cellValue As Double
        Dim px, py As Integer
        Dim colx() As Integer
        Dim rowy() As Integer

        Dim tempValue As String
        Dim oriX, oriY, Ysump As Integer
        Dim drawRect As Rectangle


        '
        ' ------ initialising controls ------
        '
        ev.HasMorePages = True

        '
        ' ------ Page setup ------
        '
        drawRect.X = ev.PageBounds.Width / 20
        ' The drawing box leaves a 1/20 margin on every side of the page. On an 850 × 1100 page
        ' the fractional results are rounded on assignment, giving X 42, Y 55, width 765 and
        ' height 990.
        drawRect.Y = ev.PageBounds.Height / 20
        drawRect.Width = ev.PageBounds.Width * 18 / 20
        drawRect.Height = ev.PageBounds.Height * 18 / 20


        With ev.Graphics

            .DrawRectangle(Pens.LightGray, drawRect)
            ' The logo fills half the box width, and its height comes from a fixed proportion of
            ' the box width.
            heightimage = drawRect.Width * 687 / 3175
            rectImage.X = drawRect.X + 1
            rectImage.Y = drawRect.Y + 1
            rectImage.Width = drawRect.Width / 2
            rectImage.Height = heightimage / 2
            ' The file is loaded on every page. If it is missing, File.OpenRead throws and the
            ' exception leaves PrintDocument.Print.
            .DrawImage(Image.FromStream(IO.File.OpenRead(ProgDir & "\pic\TALRIFEN INNOVATION print.bmp")), rectImage)

            'WRITE titles
            linefeed = drawRect.Y + rectImage.Height + drawRect.Height / 50

            ' A basic line step of 1/60 of the box height; for a box height of 990 that is 16.5,
            ' rounded to 16.
            space = drawRect.Height / 60
            .DrawString(GetLanguageTextPrint("TABULATION"), fontTitle, Brushes.Black, drawRect.X, linefeed)
            linefeed = linefeed + 2 * space
            ' Header data comes from CalcResult.Rows(0), so printing requires at least one result
            ' row.
            .DrawString(GetLanguageTextPrint("COMPRESSOR") & " " & CStr(CalcResult.Rows(0).Item("CompressorName")), fontPrint, Brushes.Black, drawRect.X, linefeed)
            linefeed = linefeed + space
            .DrawString(GetLanguageTextPrint("REFRIGERANT") & " " & CStr(CalcResult.Rows(0).Item("Refrigerant")), fontPrint, Brushes.Black, drawRect.X, linefeed)
            linefeed = linefeed + space
            ' PowerSupply is used as an index into PowerList.
            .DrawString(GetLanguageTextPrint("POWERSUPPLY") & " " & PowerList(CInt(CalcResult.Rows(0).Item("PowerSupply"))), fontPrint, Brushes.Black, drawRect.X, linefeed)

            ' Reused here as the x position of the value column for the operating-condition lines;
            ' it is reassigned later as the table's right edge.
            widthline = drawRect.X + 30 * drawRect.Width / 100
            ' With standard conditions only a label is printed; otherwise the lines printed depend
            ' on T1Mode and T3Mode.
            If Project.StandardOp Then
                linefeed = linefeed + space
                .DrawString(GetLanguageTextPrint("STANDARDCONDITION"), fontPrint, Brushes.Black, drawRect.X, linefeed)
            Else

                ' Mode 0 prints absolute temperatures, and mode 1 prints the same quantities as
                ' superheat differences above TE. Any other mode prints neither.
                Select Case Project.T1Mode
                    Case 0
                        linefeed = linefeed + space
                        .DrawString(GetLanguageTextPrint("EVAPORATOROUTLET"), fontPrint, Brushes.Black, drawRect.X, linefeed)
                        If siunits_print Then
                            .DrawString(Project.T1e.ToString("0.0") & "°C", fontPrint, Brushes.Black, widthline, linefeed)
                        Else
                            .DrawString(calcSItoUS(Project.T1e, UnitTypes.T).ToString("0.0") & "F", fontPrint, Brushes.Black, widthline, linefeed)
                        End If

                        linefeed = linefeed + space
                        .DrawString(GetLanguageTextPrint("SUCTIONTEMP"), fontPrint, Brushes.Black, drawRect.X, linefeed)
                        If siunits_print Then
                            .DrawString(Project.T1.ToString("0.0") & "°C", fontPrint, Brushes.Black, widthline, linefeed)
                        Else
                            .DrawString(calcSItoUS(Project.T1, UnitTypes.T).ToString("0.0") & "F", fontPrint, Brushes.Black, widthline, linefeed)
                        End If

                    Case 1
                        linefeed = linefeed + space
                        .DrawString(GetLanguageTextPrint("SUPERHEAT") & ", " & GetLanguageTextPrint("ATEVAPORATOR"), fontPrint, Brushes.Black, drawRect.X, linefeed)
                        If siunits_print Then
                            ' Superheat is the difference from TE, converted with the dT unit type
                            ' rather than T. For example, T1e 5 and TE -5 print "10.0K".
                            .DrawString((Project.T1e - Project.TE).ToString("0.0") & "K", fontPrint, Brushes.Black, widthline, linefeed)
                        Else
                            .DrawString(calcSItoUS(Project.T1e - Project.TE, UnitTypes.dT).ToString("0.0") & "F", fontPrint, Brushes.Black, widthline, linefeed)
                        End If

                        linefeed = linefeed + space
                        .DrawString(GetLanguageTextPrint("SUPERHEAT") & ", " & GetLanguageTextPrint("ATCOMPRESSOR"), fontPrint, Brushes.Black, drawRect.X, linefeed)
                        If siunits_print Then
                            .DrawString((Project.T1 - Project.TE).ToString("0.0") & "K", fontPrint, Brushes.Black, widthline, linefeed)
                        Else
                            .DrawString(calcSItoUS(Project.T1 - Project.TE, UnitTypes.dT).ToString("0.0") & "F", fontPrint, Brushes.Black, widthline, linefeed)
                        End If


                End Select

                ' Mode 0 prints the subcooling difference; mode 1 prints the resulting liquid
                ' temperature. For example, TC 45 and dT3 5 print "40.0°C".
                Select Case Project.T3Mode
                    Case 0
                        linefeed = linefeed + space
                        .DrawString(GetLanguageTextPrint("LIQUIDSUBCOOLING"), fontPrint, Brushes.Black, drawRect.X, linefeed)
                        If siunits_print Then
                            .DrawString(Project.dT3.ToString("0.0") & "K", fontPrint, Brushes.Black, widthline, linefeed)
                        Else
                            .DrawString(calcSItoUS(Project.dT3, UnitTypes.dT).ToString("0.0") & "F", fontPrint, Brushes.Black, widthline, linefeed)
                        End If
                    Case 1
                        linefeed = linefeed + space
                        .DrawString(GetLanguageTextPrint("LIQUIDTEMPERATURE"), fontPrint, Brushes.Black, drawRect.X, linefeed)
                        If siunits_print Then
                            .DrawString((Project.TC - Project.dT3).ToString("0.0") & "°C", fontPrint, Brushes.Black, widthline, linefeed)
                        Else
                            .DrawString(calcSItoUS((Project.TC - Project.dT3), UnitTypes.T).ToString("0.0") & "F", fontPrint, Brushes.Black, widthline, linefeed)
                        End If
                End Select
            End If
            'COOLING CAPACITY AT EVAPORATOR
            linefeed = linefeed + 2 * space
            If siunits_print Then
                .DrawString(GetLanguageTextPrint("COOLINGCAPACITY") & ", " & GetLanguageTextPrint("ATEVAPORATOR") & ", " & unitsSI(0), fontPrint, Brushes.Black, drawRect.X, linefeed)
            Else
                .DrawString(GetLanguageTextPrint("COOLINGCAPACITY") & ", " & GetLanguageTextPrint("ATEVAPORATOR") & ", " & unitsUS(0), fontPrint, Brushes.Black, drawRect.X, linefeed)
            End If



            'creating array of coordinates

            px = drawRect.X + 5 * drawRect.Width / 100
            ' One more x position than there are columns, so each column gets a left and a right
            ' border.
            ReDim colx(LocalResult.Columns.Count)

            ' The table spans 90% of the box width, but no column is wider than 10%. With a box
            ' width of 765 and 8 columns, 86 is capped at 76.5, which rounds to 76.
            widthCol = 90 * drawRect.Width / 100 / LocalResult.Columns.Count
            widthCol = Math.Min(widthCol, 10 * drawRect.Width / 100)
            'rectangle size
            widthline = px + LocalResult.Columns.Count * widthCol

            For ix As Integer = 0 To LocalResult.Columns.Count
                colx(ix) = px + widthCol * ix
            Next
            'for each row
            py = linefeed + 2 * space
            ' Row height is 40% of the column width, capped at 1/50 of the box height. A width of
            ' 76 gives 30, which is capped at 19.8 and rounded to 20.
            heightRow = 40 * widthCol / 100

            heightRow = Math.Min(heightRow, drawRect.Height / 50)

            ' One header row plus one row per TE; rowy has one more entry than that so the last
            ' row gets a bottom line.
            Ysump = py + (LocalResult.Rows.Count + 1) * heightRow
            ReDim rowy(LocalResult.Rows.Count + 1)
            For ix As Integer = 0 To LocalResult.Rows.Count + 1
                rowy(ix) = py + heightRow * ix
            Next

            'draw vertical lines
            For ix As Integer = 0 To colx.Length - 1
                .DrawLine(Pens.Black, colx(ix), py, colx(ix), Ysump)
            Next
            'draw horizontal lines
            For ix As Integer = 0 To rowy.Length - 1
                ' Horizontal lines run from the right edge back to the left edge px.
                .DrawLine(Pens.Black, widthline, rowy(ix), px, rowy(ix))
            Next
            'inserting the text

            Dim i As Integer = -1
            ' Headers come from the print table, so they carry print-unit TC values. Column 0 is
            ' headed "TE".
            For Each TempColumn As DataColumn In LocalResultQE.Columns
                i = i + 1
                oriX = colx(i) + widthCol / 2 - .MeasureString(TempColumn.ColumnName, fontPrint).Width / 2
                oriY = rowy(0) + heightRow / 2 - .MeasureString(TempColumn.ColumnName, fontPrint).Height / 2
                .DrawString(TempColumn.ColumnName, fontPrint, Brushes.Black, oriX, oriY)
            Next

            Dim iy As Integer = 0
            For Each TempRow As DataRow In LocalResultQE.Rows
                iy = iy + 1
                ' A fixed sample string is measured so every cell in a row shares the same
                ' vertical position.
                oriY = rowy(iy) + heightRow / 2 - .MeasureString("-50", fontPrint).Height / 2
                For i = 0 To LocalResultQE.Columns.Count - 1
                    Try
                        ' Cells are parsed back from their stored text and reformatted. A blank
                        ' cell cannot convert to Double, so the empty Catch simply leaves it
                        ' unprinted. The TE label in column 0 is printed the same way.
                        cellValue = CType(TempRow.Item(i), Double)
                        tempValue = cellValue.ToString("0")
                        oriX = colx(i) + widthCol / 2 - .MeasureString(tempValue, fontPrint).Width / 2
                        .DrawString(tempValue, fontPrint, Brushes.Black, oriX, oriY)

                    Catch
                    End Try
                Next
            Next

            'POWER CONSUMPTION
            linefeed = rowy(LocalResult.Rows.Count) + 3 * space
            If siunits_print Then
                .DrawString(GetLanguageTextPrint("POWERCONSUMPTION") & ", " & unitsSI(1), fontPrint, Brushes.Black, drawRect.X, linefeed)
            Else
                .DrawString(GetLanguageTextPrint("POWERCONSUMPTION") & ", " & unitsUS(1), fontPrint, Brushes.Black, drawRect.X, linefeed)
            End If

            ' The same column positions and rowy array are reused; only the vertical start moves
            ' below the power heading. The power table has the same row count, so rowy needs no
            ' resizing.
            py = linefeed + 2 * space
            Ysump = py + (LocalResult.Rows.Count + 1) * heightRow
            For ix As Integer = 0 To LocalResult.Rows.Count + 1
                rowy(ix) = py + heightRow * ix
            Next

            'draw vertical lines
            For ix As Integer = 0 To colx.Length - 1
                .DrawLine(Pens.Black, colx(ix), py, colx(ix), Ysump)
            Next
            'draw horizontal lines
            For ix As Integer = 0 To rowy.Length - 1
                .DrawLine(Pens.Black, widthline, rowy(ix), px, rowy(ix))
            Next
            'inserting the text
            i = -1
            For Each TempColumn As DataColumn In localResultP.Columns
                i = i + 1
                oriX = colx(i) + widthCol / 2 - .MeasureString(TempColumn.ColumnName, fontPrint).Width / 2
                oriY = rowy(0) + heightRow / 2 - .MeasureString(TempColumn.ColumnName, fontPrint).Height / 2
                .DrawString(TempColumn.ColumnName, fontPrint, Brushes.Black, oriX, oriY)
            Next

            iy = 0
            For Each TempRow As DataRow In localResultP.Rows
                iy = iy + 1
                oriY = rowy(iy) + heightRow / 2 - .MeasureString("-50", fontPrint).Height / 2
                For i = 0 To localResultP.Columns.Count - 1
                    Try
                        cellValue = CType(TempRow.Item(i), Double)
                        ' Power is printed with two decimals, matching its kW or BTU/s scaling.
                        tempValue = cellValue.ToString("0.00")
                        oriX = colx(i) + widthCol / 2 - .MeasureString(tempValue, fontPrint).Width / 2
                        .DrawString(tempValue, fontPrint, Brushes.Black, oriX, oriY)
                    Catch
                    End Try
                Next
            Next

        End With
        ' Both fonts are created per page, so they are released at the end of each page.
        fontPrint.Dispose() : fontTitle.Dispose()

    End Sub

    'print page 2
    Private Sub PrintPage2(ByVal ev As PrintPageEventArgs)


        ' Draws page 2: frame and logo without the header block, then compressor capacity from
        ' localResultQEcomp, mass flow from localResultG and current from localResultI. It ends
        ' the job by setting HasMorePages to False.
        Dim space, linefeed, widthCol, heightRow As Integer
        Dim fontPrint As New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel, 0)
        Dim widthline, heightimage As Integer
        Dim fontTitle As New Font("Arial", 18, FontStyle.Regular, GraphicsUnit.Pixel, 0)
        Dim rectImage As Rectangle

        Dim unitlong As String
        Dim unitsSI() As String = {"W", "kW"}
        Dim unitsUS() As String = {"BTU/h", "BTU/s"}
        Dim cellValue As Double
        Dim px, py As Integer
        Dim colx() As Integer
        Dim rowy() As Integer

        Dim tempValue As String
        Dim oriX, oriY, Ysump As Integer
        Dim drawRect As Rectangle


        '
        ' ------ initialising controls ------
        '
        ev.HasMorePages = False  'there are no mor page to print


        '
        ' ------ Page setup ------
        '
        drawRect.X = ev.PageBounds.Width / 20
        ' Same margins and box as page 1, so the logo and tables line up across the two pages.
        drawRect.Y = ev.PageBounds.Height / 20
        drawRect.Width = ev.PageBounds.Width * 18 / 20
        drawRect.Height = ev.PageBounds.Height * 18 / 20


        With ev.Graphics

            .DrawRectangle(Pens.LightGray, drawRect)
            heightimage = drawRect.Width * 687 / 3175
            rectImage.X = drawRect.X + 1
            rectImage.Y = drawRect.Y + 1
            rectImage.Width = drawRect.Width / 2
            rectImage.Height = heightimage / 2
            .DrawImage(Image.FromStream(IO.File.OpenRead(ProgDir & "\pic\TALRIFEN INNOVATION print.bmp")), rectImage)

            'WRITE titles
            linefeed = drawRect.Y + rectImage.Height + drawRect.Height / 50

            space = drawRect.Height / 60


            ' The first table starts directly below the logo, because this page has no title or
            ' condition lines.
            If siunits_print Then
                .DrawString(GetLanguageTextPrint("COOLINGCAPACITY") & ", " & GetLanguageTextPrint("ATCOMPRESSOR") & ", " & unitsSI(0), fontPrint, Brushes.Black, drawRect.X, linefeed)
            Else
                .DrawString(GetLanguageTextPrint("COOLINGCAPACITY") & ", " & GetLanguageTextPrint("ATCOMPRESSOR") & ", " & unitsUS(0), fontPrint, Brushes.Black, drawRect.X, linefeed)
            End If

            'creating array of coordinates

            px = drawRect.X + 5 * drawRect.Width / 100
            ReDim colx(LocalResult.Columns.Count)

            widthCol = 90 * drawRect.Width / 100 / LocalResult.Columns.Count
            widthCol = Math.Min(widthCol, 10 * drawRect.Width / 100)
            'rectangle size
            widthline = px + LocalResult.Columns.Count * widthCol

            For ix As Integer = 0 To LocalResult.Columns.Count
                colx(ix) = px + widthCol * ix
            Next
            'for each row
            py = linefeed + 2 * space
            heightRow = 40 * widthCol / 100
            heightRow = Math.Min(heightRow, drawRect.Height / 50)

            Ysump = py + (LocalResult.Rows.Count + 1) * heightRow
            ReDim rowy(LocalResult.Rows.Count + 1)
            For ix As Integer = 0 To LocalResult.Rows.Count + 1
                rowy(ix) = py + heightRow * ix
            Next

            'draw vertical lines
            For ix As Integer = 0 To colx.Length - 1
                .DrawLine(Pens.Black, colx(ix), py, colx(ix), Ysump)
            Next
            'draw horizontal lines
            For ix As Integer = 0 To rowy.Length - 1
                .DrawLine(Pens.Black, widthline, rowy(ix), px, rowy(ix))
            Next
            'inserting the text

            Dim i As Integer = -1
            For Each TempColumn As DataColumn In localResultQEcomp.Columns
                i = i + 1
                oriX = colx(i) + widthCol / 2 - .MeasureString(TempColumn.ColumnName, fontPrint).Width / 2
                oriY = rowy(0) + heightRow / 2 - .MeasureString(TempColumn.ColumnName, fontPrint).Height / 2
                .DrawString(TempColumn.ColumnName, fontPrint, Brushes.Black, oriX, oriY)
            Next

            Dim iy As Integer = 0
            For Each TempRow As DataRow In localResultQEcomp.Rows
                iy = iy + 1
                oriY = rowy(iy) + heightRow / 2 - .MeasureString("-50", fontPrint).Height / 2
                For i = 0 To localResultQEcomp.Columns.Count - 1
                    Try
                        cellValue = CType(TempRow.Item(i), Double)
                        tempValue = cellValue.ToString("0")
                        oriX = colx(i) + widthCol / 2 - .MeasureString(tempValue, fontPrint).Width / 2
                        .DrawString(tempValue, fontPrint, Brushes.Black, oriX, oriY)
                    Catch
                    End Try
                Next
            Next

            ' Mass flow units follow siunits_print, matching the conversion done in
            ' SetPrintTables.
            If siunits_print Then
                unitlong = "kg/hr"
            Else
                unitlong = "lb/hr"
            End If


            ' Each following table is placed relative to the rowy value of the previous table,
            ' plus three line steps.
            linefeed = rowy(LocalResult.Rows.Count) + 3 * space
            .DrawString(GetLanguageTextPrint("MASSFLOW") & ", " & unitlong, fontPrint, Brushes.Black, drawRect.X, linefeed)

            'creating array of coordinates
            px = drawRect.X + 5 * drawRect.Width / 100
            ' The geometry is recomputed from the same inputs, so the column positions equal those
            ' of the first table; only the vertical start differs.
            ReDim colx(LocalResult.Columns.Count)

            widthCol = 90 * drawRect.Width / 100 / LocalResult.Columns.Count
            widthCol = Math.Min(widthCol, 10 * drawRect.Width / 100)
            'rectangle size
            widthline = px + LocalResult.Columns.Count * widthCol

            For ix As Integer = 0 To LocalResult.Columns.Count
                colx(ix) = px + widthCol * ix
            Next
            'for each row
            py = linefeed + 2 * space
            heightRow = 40 * widthCol / 100
            heightRow = Math.Min(heightRow, drawRect.Height / 50)

            Ysump = py + (LocalResult.Rows.Count + 1) * heightRow
            ReDim rowy(LocalResult.Rows.Count + 1)
            For ix As Integer = 0 To LocalResult.Rows.Count + 1
                rowy(ix) = py + heightRow * ix
            Next

            'draw vertical lines
            For ix As Integer = 0 To colx.Length - 1
                .DrawLine(Pens.Black, colx(ix), py, colx(ix), Ysump)
            Next
            'draw horizontal lines
            For ix As Integer = 0 To rowy.Length - 1
                .DrawLine(Pens.Black, widthline, rowy(ix), px, rowy(ix))
            Next
            'inserting the text
            i = -1
            For Each TempColumn As DataColumn In localResultG.Columns
                i = i + 1
                oriX = colx(i) + widthCol / 2 - .MeasureString(TempColumn.ColumnName, fontPrint).Width / 2
                oriY = rowy(0) + heightRow / 2 - .MeasureString(TempColumn.ColumnName, fontPrint).Height / 2
                .DrawString(TempColumn.ColumnName, fontPrint, Brushes.Black, oriX, oriY)
            Next

            iy = 0
            For Each TempRow As DataRow In localResultG.Rows
                iy = iy + 1
                oriY = rowy(iy) + heightRow / 2 - .MeasureString("-50", fontPrint).Height / 2
                For i = 0 To localResultG.Columns.Count - 1
                    Try
                        cellValue = CType(TempRow.Item(i), Double)
                        tempValue = cellValue.ToString("0.00")
                        oriX = colx(i) + widthCol / 2 - .MeasureString(tempValue, fontPrint).Width / 2
                        .DrawString(tempValue, fontPrint, Brushes.Black, oriX, oriY)
                    Catch
                    End Try
                Next
            Next

            ' Current is labelled "Amp" in both unit systems.
            unitlong = "Amp"
            linefeed = rowy(LocalResult.Rows.Count) + 3 * space
            .DrawString(GetLanguageTextPrint("ABSORBEDCURRENT") & ", " & unitlong, fontPrint, Brushes.Black, drawRect.X, linefeed)

            'creating array of coordinates
            px = drawRect.X + 5 * drawRect.Width / 100
            ReDim colx(LocalResult.Columns.Count)

            widthCol = 90 * drawRect.Width / 100 / LocalResult.Columns.Count
            widthCol = Math.Min(widthCol, 10 * drawRect.Width / 100)
            'rectangle size
            widthline = px + LocalResult.Columns.Count * widthCol

            For ix As Integer = 0 To LocalResult.Columns.Count
                colx(ix) = px + widthCol * ix
            Next
            'for each row
            py = linefeed + 2 * space
            heightRow = 40 * widthCol / 100
            heightRow = Math.Min(heightRow, drawRect.Height / 50)

            Ysump = py + (LocalResult.Rows.Count + 1) * heightRow
            ReDim rowy(LocalResult.Rows.Count + 1)
            For ix As Integer = 0 To LocalResult.Rows.Count + 1
                rowy(ix) = py + heightRow * ix
            Next

            'draw vertical lines
            For ix As Integer = 0 To colx.Length - 1
                .DrawLine(Pens.Black, colx(ix), py, colx(ix), Ysump)
            Next
            'draw horizontal lines
            For ix As Integer = 0 To rowy.Length - 1
                .DrawLine(Pens.Black, widthline, rowy(ix), px, rowy(ix))
            Next
            'inserting the text
            i = -1
            For Each TempColumn As DataColumn In localResultI.Columns
                i = i + 1
                oriX = colx(i) + widthCol / 2 - .MeasureString(TempColumn.ColumnName, fontPrint).Width / 2
                oriY = rowy(0) + heightRow / 2 - .MeasureString(TempColumn.ColumnName, fontPrint).Height / 2
                .DrawString(TempColumn.ColumnName, fontPrint, Brushes.Black, oriX, oriY)
            Next

            iy = 0
            For Each TempRow As DataRow In localResultI.Rows
                iy = iy + 1
                oriY = rowy(iy) + heightRow / 2 - .MeasureString("-50", fontPrint).Height / 2
                For i = 0 To localResultI.Columns.Count - 1
                    Try
                        ' Current is printed with two decimals; blank cells are skipped by the
                        ' empty Catch as in the other tables.
                        cellValue = CType(TempRow.Item(i), Double)
                        tempValue = cellValue.ToString("0.00")
                        oriX = colx(i) + widthCol / 2 - .MeasureString(tempValue, fontPrint).Width / 2
                        .DrawString(tempValue, fontPrint, Brushes.Black, oriX, oriY)
                    Catch
                    End Try
                Next
            Next
        End With
        fontPrint.Dispose() : fontTitle.Dispose()

    End Sub

End Class
