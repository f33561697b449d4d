Imports SelbeDor
Imports DataBaseTable
Imports System.Drawing.Printing
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region " Program commands "

#Region " File             "
    Private Sub IDM_FILE_NEW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDM_FILE_NEW.Click
        ' save old project if needed

        If NeedSave Then
            ' "Yes" saves by the Save As path when no file is defined yet, and then resets the
            ' project.
            Select Case MsgBox("Save changes ?", MsgBoxStyle.YesNoCancel, "Exit")
                Case MsgBoxResult.Yes
                    ' save old project

                    SaveData(Not CurFileDefined)

                    ' initialize
                    InitializeProject()

                    ' display all fields
                    SetData()

                Case MsgBoxResult.No
                    ' initialize
                    InitializeProject()

                    ' display all fields
                    SetData()

                ' Cancel leaves the project and title untouched.
                Case MsgBoxResult.Cancel
                    Return
            End Select
        Else

            ' initialize
            InitializeProject()

            ' display all fields
            SetData()
        End If

        ' set program name
        SetProgramTitle()
    End Sub

    Private Sub IDM_FILE_OPEN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDM_FILE_OPEN.Click

        LoadData()

    End Sub

    Private Sub IDM_FILE_SAVE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDM_FILE_SAVE.Click

        SaveData(False)

    End Sub

    Private Sub IDM_FILE_SAVEAS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDM_FILE_SAVEAS.Click

        SaveData(True)

    End Sub

    Private Sub IDM_FILE_PRINT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDM_FILE_PRINT.Click
        PrintSelection()

    End Sub

    Private Sub IDM_FILE_EXIT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDM_FILE_EXIT.Click

        If NeedSave Then
            Select Case MsgBox("Save changes ?", MsgBoxStyle.YesNoCancel, "Exit")
                Case MsgBoxResult.Yes
                    ' The form closes after SaveData returns.
                    SaveData(Not CurFileDefined)
                    Me.Close()
                Case MsgBoxResult.No
                    Me.Close()
                Case MsgBoxResult.Cancel
                    Return
            End Select
        Else
            Me.Close()
        End If

    End Sub
#End Region

#Region " Help             "
    Private Sub IDM_HELP_ABOUT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDM_HELP_ABOUT.Click
        Dim fh As About_frm

        fh = New About_frm()

        fh.ShowDialog()
        fh.Dispose()
    End Sub
#End Region

#Region " Language      "
    Private Sub IDM_LANGUAGE_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim itm

        For Each itm In LanguageNames.locitems.Rows
            ' The menu item's Tag must be "LANGUAGE_" plus the kolonne value. The comparison
            ' ignores case.
            If sender.tag.ToString.ToUpper = "LANGUAGE_" + CStr(itm.item("kolonne")).ToUpper Then

                ' Set new language
                ProgOptions.ProgramLanguage_string = itm.item("kolonne")
                ProgOptions.ProgramLanguage = CInt(itm.item("id"))

                ' Save language
                SaveOptions()

                ' Get all language texts
                GetLanguageTable()

                ' set all language texts
                SetLanguageTexts()

                ' define combos 
                DefineCombos()

                ' set unit texts
                SetUnitTexts()

                ' Set data on screen
                SetData()

                ' Only the first matching language is applied. The order above reads texts before
                ' applying them, and rebuilds the combos before SetData fills them.
                Exit For

            End If

        Next

    End Sub
#End Region
#End Region

#Region " Print Selection"
    ''' <summary>
    ''' Print result
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrintSelection()
        Dim PrintDlg As New PrintDialog()
        Dim PrintDoc As New PrintDocument()
        Dim res As DialogResult


        ' Somethin to print ? The operating limit warning node has no row, nor a parent with one.
        If Result_tree.SelectedNode Is Nothing Then Return
        If Result_tree.SelectedNode.Tag Is Nothing AndAlso Result_tree.SelectedNode.Parent Is Nothing Then Return

        ' Allows user to select a printer and printer settings.
        res = PrintDlg.ShowDialog()
        If res <> DialogResult.OK Then
            Return
        End If

        ' Global variable to hold current page number
        nopage = 0

        ' Set file name
        PrintDlg.PrinterSettings.PrintFileName = "document " + Now.Hour.ToString + "-" + Now.Minute.ToString + "-" + Now.Second.ToString + ".pdf"

        ' PrintFileName is set on the dialog's settings before they are copied here, and it only
        ' takes effect when printing to a file.
        PrintDoc.PrinterSettings = PrintDlg.PrinterSettings

        ' Add the page printing event handler
        AddHandler PrintDoc.PrintPage, AddressOf PrintPage
        ' Print raises PrintPage for each page before it returns, so the document can be disposed
        ' right after, and also when printing fails.
        Try
            PrintDoc.Print()
        Finally
            PrintDoc.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Print one page
    ''' </summary>
    Private Sub PrintPage(ByVal sender As Object, _
                                ByVal ev As PrintPageEventArgs)
        ' nopage must be 0 before Print starts. Page 0 asks for one more page, and page 1 ends the
        ' job and returns before the counter is raised, so exactly two pages print.
        Select Case nopage
            Case 0
                ev.HasMorePages = True
                PrintPage1(sender, ev)
            Case 1
                ev.HasMorePages = False
                PrintPage2(sender, ev)
                Return
        End Select
        nopage = nopage + 1

    End Sub

    ''' <summary>
    ''' Print a text line
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrintOneLine(ByRef graph As Graphics, ByVal strs As String(), ByVal xpos As Integer(), ByVal y As Integer, ByVal fnt As Font)
        Dim k As Integer

        With graph

            ' print text
            For k = 0 To strs.Length - 1
                ' Empty entries are skipped, so a column can be left blank. xpos needs an entry
                ' for every index of strs.
                If strs(k).Length > 0 Then
                    .DrawString(strs(k), fnt, Brushes.Black, xpos(k), y)
                End If
            Next

        End With

    End Sub
#End Region

#Region " Operating limits diagram"

    ''' <summary>
    ''' Paint operating limits and results based on command mode :
    '''      A single point if a calculation is made
    '''      The whole diagram for selected compressor if no calculation has been made yet
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PaintCurrentOperatingLimitsDiagram()

        Dim rws() As DataRow
        Dim comp() As DataRow
        Dim DBtable As DataTable

        ' Every failure in this method only blanks both pictures and shows no message. This
        ' includes no selected item, no matching compressor row, or an invalid filter value.
        Try

            ' Is a calculation made
            If ActCalcResult Is Nothing Then

                ' No calculation made so draw the whole diagram if diagram
                ' has not been painted yet.

                ' Clear diagrams
                If CalculationMode_combo.SelectedIndex = CalculationModeItems.Selection Then
                    ' Drawings made through CreateGraphics are not kept by the control, so a
                    ' repaint of the picture erases them.
                    ClearOperatingLimitsPic()

                Else
                    ' get all items for selected compressor
                    DBtable = OperatingLimits.locitems
                    rws = DBtable.Select("compr = '" + Me.Compressor_combo.SelectedItem.ToString() + "' AND ref = '" + Project.Ref + "'", "id ASC")


                    ' paint diagram and operating points if point is within the range
                    PaintWholeOperatingLimitsDiagram(rws, Me.CompressorGroup_combo.SelectedItem.ToString())

                End If

            Else
                ' get the original selction from the tag
                rws = OperatingLimits_pic.Tag

                ' find compressor parameters
                DBtable = Compressor.locitems
                ' Tag holds the rows painted last. If nothing has been painted yet, it is Nothing
                ' and rws(0) throws, which ends in the Catch below.
                comp = DBtable.Select("CompressorName = '" + rws(0).Item("Compr").ToString + "' AND RefrigerantName = '" + rws(0).Item("Ref").ToString + "'")

                ' redraw all operating limits with current operating point
                PaintWholeOperatingLimitsDiagram(rws, comp(0).Item("CompressorGroup").ToString)
            End If


        Catch ex As Exception
            ' Clear diagrams

            ClearOperatingLimitsPic()
        End Try

    End Sub

    ''' <summary>
    ''' Paint the whole operating diagram, annotations and selected points
    ''' </summary>
    ''' <param name="rws">Array of datarows with selected points</param>
    ''' <remarks></remarks>
    Private Sub PaintWholeOperatingLimitsDiagram(ByVal rws() As DataRow, ByVal CpGroup As String)
        Dim DBtable As DataTable
        Dim item As DataRow
        Dim txt As String
        Dim rect As Drawing.Rectangle
        Dim pb As PictureBox
        Dim pts As Point
        Dim curr_genlimit As String = ""
        Dim k As Integer = 0

        ' Get all operating limits for selected compressor

        DBtable = OperatingLimitsSpecial.locitems
        Dim dr() As DataRow = DBtable.Select("CompressorGroup = '" + CpGroup + "' AND Refrigerant = '" + Project.Ref + "'", "id ASC")

        pts.X = 0
        pts.Y = 0

        ' paint background and operating limits
        Using g As Graphics = OperatingLimits_pic.CreateGraphics()
            TalrifenTools.PaintOperatingLimits(g, OperatingLimits_pic.ClientRectangle, rws, Project.Ref, Project.TE, Project.TC, dr, pts, True)
        End Using

        ' Paint legends everywhere

        ' Clear legends
        Using g As Graphics = OperatingLimitsLegend_pic.CreateGraphics()
            g.Clear(Color.White)
        End Using

        ' Info on legend-picture
        pb = OperatingLimitsLegend_pic
        With rect
            ' "/" gives a Double that is rounded into the Integer fields. For example, a 250 x 150
            ' picture gives X 5, Width 240, Y 2 (1.5 rounds to even) and Height 12.
            .X = 2 * pb.Width / 100
            .Y = 1 * pb.Height / 100
            .Height = 8 * pb.Height / 100
            .Width = 96 * pb.Width / 100
        End With


        ' Paint all relevant conditional areas as legends 
        k = 0

        ' A legend is painted only when areacode differs from the previous row. Rows of one area
        ' must be adjacent, or a repeated code gets a second legend. Each new legend moves down by
        ' the previous legend height k plus 1% of the picture height.
        For Each item In rws

            ' Write only once for each area
            If CStr(item("areacode")) <> curr_genlimit Then

                ' Define current area
                curr_genlimit = CStr(item("areacode"))

                ' Increases rectangle with one row
                rect.Y = rect.Y + k + 1 * pb.Height / 100

                ' define text
                txt = CStr(item.Item("genlim")) + "_" + curr_genlimit

                ' paint legend in rectangle
                Using g As Graphics = pb.CreateGraphics()
                    k = CInt(TalrifenTools.PaintOperatingLimitLegend(g, rect, curr_genlimit, GetLanguageText(txt)))
                End Using

            End If
        Next

        ' Paint reitings and capacity limits
        Dim curr_line As Integer = 0
        ' k still holds the height of the last area legend, so the first line legend lands below
        ' it. curr_line starts at 0, so a first row with LineId 0 gets no legend.
        For Each item In dr

            ' Look at each line once
            If curr_line <> CInt(item.Item("LineId")) Then

                ' Define current line
                curr_line = CInt(item.Item("LineId"))

                ' Increases rectangle with one row
                rect.Y = rect.Y + k + 1 * pb.Height / 100

                If item.Item("fan") Then
                    ' The Substring calls throw if CompressorGroup is shorter than 2 characters or
                    ' the language text is shorter than 4. The exception reaches the caller's
                    ' Catch.
                    If item.Item("CompressorGroup").ToString.Substring(0, 2) = "HE" Then
                        txt = "Min To " + CStr(item.Item("LoadPct")) + "% " + GetLanguageText("R134A8_C").Substring(4)
                    Else
                        txt = "Min To " + CStr(item.Item("LoadPct")) + "% " + GetLanguageText("WITHFAN")
                    End If
                Else
                    ' CInt rounds half to even, so a LoadPct of 12.5 prints as 12. The fan
                    ' branches use CStr and keep the decimals.
                    txt = "Min To " + CInt(item.Item("LoadPct")).ToString + "%"
                End If

                ' paint legend in rectangle
                Using g As Graphics = pb.CreateGraphics()
                    k = CInt(TalrifenTools.PaintOperatingLimitLegendSpecial(g, rect, curr_line, txt))
                End Using

            End If
        Next

        ' Save prented set of operating limits
        OperatingLimits_pic.Tag = rws
    End Sub

    ''' <summary>
    ''' Should only check if operating point is within operating limits
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckOperatingArea(ByVal rws() As DataRow) As Boolean
        Dim TEmax As Double
        Dim TEmin As Double
        Dim TCmin As Double
        Dim LCtemax As Double
        Dim LCtemin As Double
        Dim LCtcmax As Double
        Dim newTEmax As Double
        Dim newTEmin As Double
        Dim i As Integer
        Dim OK As Boolean = False      ' Defines if point is within limits

        ' Test if current point is within limits

        For i = 0 To rws.Count - 2

            ' Get coordinates for condition line
            TCmin = ToDouble(rws(i).Item("TC"))
            ' Rows are read as consecutive pairs, so each row's TC must not be lower than the row
            ' before it. A pair whose TC falls gives an empty TC range, and that segment never
            ' matches.
            TEmin = ToDouble(rws(i).Item("TEmin"))
            TEmax = ToDouble(rws(i).Item("TEmax"))
            LCtcmax = ToDouble(rws(i + 1).Item("TC"))
            LCtemin = ToDouble(rws(i + 1).Item("TEmin"))
            LCtemax = ToDouble(rws(i + 1).Item("TEmax"))

            ' TE limits that correspond to TC on compressor operating limits diagram
            newTEmax = TEmax + (LCtemax - TEmax) / (LCtcmax - TCmin) * (Project.TC - TCmin)
            ' If two consecutive rows share the same TC, the divisor is zero. Double division then
            ' yields NaN at that TC, so the segment rejects every point.
            newTEmin = TEmin + (LCtemin - TEmin) / (LCtcmax - TCmin) * (Project.TC - TCmin)

            ' Check if operating point is inside selected TC-segment
            If Project.TC <= LCtcmax And Project.TC >= TCmin And Project.TE >= newTEmin And Project.TE <= newTEmax Then
                OK = True
                Exit For
            End If
        Next

        ' The result is False unless some segment contains the point. With fewer than two rows the
        ' loop never runs, so it is also False.
        Return OK
    End Function

    ''' <summary>
    ''' Get compressor TC and TE limits
    ''' </summary>
    ''' <param name="comp">Compressor for limits</param>
    ''' <param name="TEmin">lowest evaporation temeperature</param>
    ''' <param name="TEmax">highest evaporation temeperature</param>
    ''' <param name="TCmin">lowest condensing temperature</param>
    ''' <param name="TCmax">highest condensing temperature</param>
    ''' <remarks></remarks>
    Private Sub GetOperatingRange(ByVal comp As DataRow, ByRef TEmin As Double, ByRef TEmax As Double, ByRef TCmin As Double, ByRef TCmax As Double)
        Dim rw As DataRow
        Dim DBtable As DataTable
        Dim rws() As DataRow

        ' get all db items
        DBtable = OperatingLimits.locitems
        rws = DBtable.Select("compr = '" + CStr(comp.Item("CompressorName")) + "' AND ref = '" + Project.Ref + "'", "id ASC")
        ' When nothing matches, the ByRef limits are left exactly as the caller passed them in.
        If rws.Length = 0 Then Return

        ' get min and max values 
        TEmin = 100
        ' The seeds of +100 and -100 are replaced by the first value inside that range. A column
        ' whose values all lie beyond the range reports the seed instead.
        TEmax = -100
        TCmin = 100
        TCmax = -100
        For Each rw In rws
            If ToDouble(rw.Item("TC")) > TCmax Then TCmax = ToDouble(rw.Item("TC"))
            If ToDouble(rw.Item("TC")) < TCmin Then TCmin = ToDouble(rw.Item("TC"))

            If ToDouble(rw.Item("TEmin")) < TEmin Then TEmin = ToDouble(rw.Item("TEmin"))
            If ToDouble(rw.Item("TEmax")) > TEmax Then TEmax = ToDouble(rw.Item("TEmax"))
        Next

    End Sub

#End Region

#Region " Design operating conditions "


#End Region

#Region " Various "

    ''' <summary>
    ''' Submit all settings to Options_cls-class
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub IDM_TOOLS_OPTIONS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDM_TOOLS_OPTIONS.Click
        Dim fh As Options_frm
        Dim res As DialogResult

        fh = New Options_frm()
        ' Screen values are read back first, since SetData below rewrites every field.
        GetAllData()
        fh.Options = ProgOptions

        res = fh.ShowDialog()
        If res = DialogResult.OK Then

            ' Options change only on OK; any other result keeps the previous settings.
            ProgOptions = fh.Options

            ' Save options
            SaveOptions()

            ' Get language table
            GetLanguageTable()

            ' Set language texts
            SetLanguageTexts()

            ' define combos 
            DefineCombos()

            ' set unit texts
            SetUnitTexts()

            ' Set data on screen
            SetData()

        End If
        fh.Dispose()

    End Sub

#End Region

#Region " Property "
#End Region

End Class
