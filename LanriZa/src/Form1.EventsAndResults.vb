Imports System.Math
Imports System.Data.OleDb
Imports SelbeDor

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Print Page 2"
    ''' <summary>
    ''' Prints the second data sheet page. It draws the product photo, then a header, then standard
    ''' and optional items (codes starting with "A") on the left, the power supply (codes starting
    ''' with "V") on the right, and accessories (codes starting with "N") below both columns.
    ''' </summary>
    Private Sub PrintPage2(ByVal sender As Object, ByVal ev As Drawing.Printing.PrintPageEventArgs)
        Dim imagelen As Integer
        Dim i() As Integer = New Integer(5) {}
        Dim s() As String = New String(5) {}
        Dim imagerect, r As Rectangle
        Dim stringsize As SizeF
        Dim stringrect As RectangleF
        Dim imagefile As String
        Dim imagepic As Bitmap
        Dim rw, rwc As DataRow
        Dim lineheigth As Integer
        Dim pfontbase, pfont12, pfont18 As Drawing.Font
        Dim rwo() As DataRow
        Dim optype As String
        Dim rws() As DataRow
        Dim siunits As Boolean
        Dim ypos, ystart, new_stringrect_y, old_stringrect_y As Integer

        'definiamo di formati da utilizzare

        pfontbase = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel, 0)
        pfont12 = New Drawing.Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel, 0)
        pfont18 = New Drawing.Font("Arial", 18, FontStyle.Regular, GraphicsUnit.Pixel, 0)

        'definiamo il dato sul compressore
        If Result_tree.SelectedNode.Tag Is Nothing Then
            rw = CType(Result_tree.SelectedNode.Parent.Tag, DataRow)
        Else
            rw = CType(Result_tree.SelectedNode.Tag, DataRow)
        End If

        If ProgOptions.PrintOutUnitSystem = 0 Then
            siunits = True
        Else
            siunits = False
        End If

        'definiamo il compressore in OK

        rws = CompressorData.locitems.Select("CompressorName = '" & rw("CompressorName").ToString.Replace("'", "''") & "'", "id ASC")

        ' Without a catalogue row for the compressor nothing is drawn on the page.
        If rws.Length = 0 Then
            Exit Sub
        End If

        rwc = rws(0)

        'Inizio del disegno della pagina

        r.X = ev.PageBounds.Width / 20
        r.Y = ev.PageBounds.Height / 20
        r.Width = ev.PageBounds.Width * 18 / 20
        r.Height = ev.PageBounds.Height * 18 / 20

        ' Column x positions as percentages of the content width, offset by the left margin.
        i(0) = r.X + r.Width * 2 / 100
        i(1) = r.X + r.Width * 12 / 100
        i(2) = r.X + r.Width * 45 / 100
        i(3) = r.X + r.Width * 52 / 100
        i(4) = r.X + r.Width * 62 / 100
        i(5) = r.X + r.Width * 98 / 100

        With ev.Graphics
            'Stampa fotografia prodotto.
            imagefile = ProgDir & "\cppic\" & rwc("immagine").ToString
            If System.IO.File.Exists(imagefile + ".bmp") = True Then
                imagefile = imagefile + ".bmp"
            ElseIf System.IO.File.Exists(imagefile + ".jpg") = True Then
                imagefile = imagefile + ".jpg"
            Else
                GoTo nopic
            End If
            imagepic = Image.FromStream(IO.File.OpenRead(imagefile))
            ' The photo fills the full width and keeps its aspect ratio. A width of 765 and a 400
            ' x 300 picture give 573.75, stored as 574.
            imagelen = r.Width * imagepic.Height / imagepic.Width

            imagerect.X = r.X + 1
            imagerect.Y = r.Y + 1
            imagerect.Width = r.Width - 4
            imagerect.Height = imagelen - 2
            .DrawImage(imagepic, imagerect)
            .DrawRectangle(Pens.Black, r)
            .DrawLine(Pens.Black, r.Left, r.Top + imagelen, r.Right, r.Top + imagelen)
nopic:

            ' Text starts 1% of the height below the photo. The line height is 1/80 of the height:
            ' 990 gives 12.
            ystart = (r.Top + imagelen) + r.Height / 100
            lineheigth = r.Height / 80
            ypos = ystart

            'Stampa Testata della pagina.
            s(0) = GetLanguageTextPrint("COMPRESSOR")
            s(1) = ""
            s(2) = ""
            s(3) = rwc("CompressorGroup").ToString & " " & rw("CompressorName").ToString
            s(4) = ""
            s(5) = ""

            PrintOneLine(ev.Graphics, s, i, ypos, pfont18)
            ' The header takes three lines. old_stringrect_y keeps the top of the option block so
            ' the power supply column starts at the same height.
            ypos += 3 * lineheigth
            old_stringrect_y = ypos

            'stampa opzionali
            s(0) = GetLanguageTextPrint("OPTIONS")
            s(1) = ""
            s(2) = ""
            s(3) = ""
            s(4) = ""
            s(5) = ""

            PrintOneLine(ev.Graphics, s, i, ypos, pfont12)
            ' Sorting by OptionStandard DESC lists standard items before optional ones in every
            ' section.
            rwo = CompressorOptions.locitems.Select("CompressorName = '" & CStr(rwc("CompressorName")).Replace("'", "''") & "'", _
                                                                      "OptionStandard DESC")
            ypos += lineheigth
            ' Option lists use half the line height, computed in integers: 12 becomes 6.
            lineheigth = 5 * lineheigth / 10

            For Each rwoc As DataRow In rwo
                ' The first character of the option code picks the section. An empty code makes
                ' Substring throw.
                optype = CStr(rwoc("OptionCode")).Substring(0, 1)
                If optype = "A" Then
                    ypos += lineheigth
                    If CBool(rwoc("OptionStandard")) Then
                        s(0) = GetLanguageTextPrint("STANDARD")
                    Else
                        s(0) = GetLanguageTextPrint("OPTIONAL")
                    End If
                    s(1) = GetLanguageTextPrint("OPTION_" & CStr(rwoc("OptionCode")))
                    ' An option with no translated text draws nothing. The line advance above
                    ' still applies, so it leaves a blank gap.
                    If s(1).Length > 0 Then
                        .DrawString(s(0), pfontbase, Brushes.Black, i(0), ypos)
                        stringrect.X = i(1)
                        stringrect.Y = ypos
                        ' The description wraps inside this rectangle. The 1000 height cap only
                        ' bounds MeasureString, and the measured height moves ypos down by the
                        ' wrapped text.
                        stringrect.Width = r.Width * 48 / 100 - i(1)
                        stringsize.Width = stringrect.Width
                        stringsize.Height = 1000
                        stringrect.Height = .MeasureString(s(1), pfontbase, stringsize).Height
                        .DrawString(s(1), pfontbase, Brushes.Black, stringrect)
                        ypos += stringrect.Height
                    End If
                End If
            Next
            ' Bottom of the left column plus one line, kept so the accessories start below it.
            new_stringrect_y = ypos + lineheigth

            'stampa Alimentazione
            ypos = old_stringrect_y
            s(1) = GetLanguageTextPrint("POWERSUPPLY")
            .DrawString(s(1), pfont12, Brushes.Black, i(3), ypos)
            ypos += 2 * lineheigth
            For Each rwoc As DataRow In rwo
                optype = CStr(rwoc("OptionCode")).Substring(0, 1)
                If optype = "V" Then
                    ypos += lineheigth
                    If CBool(rwoc("OptionStandard")) Then
                        s(0) = GetLanguageTextPrint("STANDARD")
                    Else
                        s(0) = GetLanguageTextPrint("OPTIONAL")
                    End If
                    s(1) = GetLanguageTextPrint("OPTION_" & CStr(rwoc("OptionCode")))
                    .DrawString(s(0), pfontbase, Brushes.Black, i(3), ypos)
                    stringrect.X = i(4)
                    stringrect.Y = ypos
                    stringrect.Width = r.Width * 98 / 100 - i(4)
                    stringsize.Width = stringrect.Width
                    stringsize.Height = 1000
                    stringrect.Height = .MeasureString(s(1), pfontbase, stringsize).Height
                    .DrawString(s(1), pfontbase, Brushes.Black, stringrect)
                    ypos += stringrect.Height
                End If
            Next
            ' Accessories start below whichever column ended lower.
            new_stringrect_y = System.Math.Max(new_stringrect_y, ypos + lineheigth)

            'stampa accessori
            ypos = new_stringrect_y
            For Each rwoc As DataRow In rwo
                optype = CStr(rwoc("OptionCode")).Substring(0, 1)
                If optype = "N" Then
                    ypos += lineheigth
                    s(0) = ""
                    s(1) = GetLanguageTextPrint("OPTION_" & CStr(rwoc("OptionCode")))
                    If s(1).Length > 0 Then
                        .DrawString(s(0), pfontbase, Brushes.Black, i(0), ypos)
                        stringrect.X = i(1)
                        stringrect.Y = ypos
                        stringrect.Width = r.Width * 95 / 100 - i(1)
                        stringsize.Width = stringrect.Width
                        stringsize.Height = 1000
                        stringrect.Height = .MeasureString(s(1), pfontbase, stringsize).Height
                        .DrawString(s(1), pfontbase, Brushes.Black, stringrect)
                        ypos += stringrect.Height
                    End If
                End If
            Next

        End With


    End Sub

#End Region


#Region "Form Events"

    Private Sub CalculationMode_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculationMode_combo.SelectedIndexChanged
        GetData(sender, "C")
        CalculationModeFieldActivate()
        SetLanguageTexts()
        SetData()
    End Sub

    Private Sub CompressorGroup_combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompressorGroup_combo.SelectedIndexChanged
        CompressorGroupRefrigerantList()
        If Me.CompressorGroup_combo.Visible Then
            ' Groups whose name starts with "HE" show the ATEX button. The name must have at least
            ' two characters. The check runs only while the group combo is visible.
            If Me.CompressorGroup_combo.SelectedItem.ToString.Substring(0, 2) = "HE" Then
                Me.ATEXinfo_but.Visible = True
            Else
                Me.ATEXinfo_but.Visible = False
            End If
        End If
    End Sub

    Private Sub Compressor_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Compressor_combo.SelectedIndexChanged
        GetData(sender, "C")
        SetStandardVoltage()
    End Sub

    Private Sub Refrigerant_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Refrigerant_combo.SelectedIndexChanged
        GetData(sender, "C")
        ReinitializeOpValue()
        ' Index 0 is selection mode, which lists compressors for the refrigerant. The other modes
        ' rebuild the group list first and then the refrigerant list.
        If (CalculationMode_combo.SelectedIndex = 0) Then
            CompressorRefrigerantList()
        Else
            DefineCompressorGroupList2()
            CompressorGroupRefrigerantList()
        End If
        If Me.Refrigerant_combo.SelectedItem.ToString = "R407C" Then
            Me.R407Cinfo_but.Visible = True
        Else
            Me.R407Cinfo_but.Visible = False
        End If
    End Sub

    Private Sub Power_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Power_combo.SelectedIndexChanged
        GetData(sender, "C")
    End Sub

    Private Sub T1Mode_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T1Mode_combo.SelectedIndexChanged
        GetData(sender, "C")
        SetLanguageTexts()
        SetUnitTexts()
        SetData()
    End Sub

    Private Sub Subcooling_combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Subcooling_combo.SelectedIndexChanged
        GetData(sender, "C")
        SetLanguageTexts()
        SetUnitTexts()
        SetData()
    End Sub
#End Region

#Region "Voltage selection"
    ''' <summary>
    ''' Shows the two standard voltages from the TensioneStd field. The field is read as
    ''' "first-second", and each part becomes an OPTION_ text key.
    ''' </summary>
    Private Sub SetStandardVoltage()
        Dim rw As DataRow
        Dim rws() As DataRow
        Dim voltage() As String
        Dim separator() As Char = {CChar("-")}

        ' Labels are cleared first so every early exit leaves them blank.
        StandardPower_label.Text = ""
        StandardPower2_label.Text = ""
        StdPower_label.Text = ""

        If Compressor_combo.SelectedItem Is Nothing Then
            Exit Sub
        End If

        rws = CompressorData.locitems.Select("CompressorName = '" & Compressor_combo.SelectedItem.ToString.Replace("'", "''") & "'", "id ASC")
        ' Exactly one catalogue row is required. Zero rows or duplicate names leave the labels
        ' blank.
        If rws.Length <> 1 Then
            Exit Sub
        End If

        rw = rws(0)
        voltage = CStr(rw("TensioneStd")).Split(separator)
        ' A value with no dash or with more than one dash leaves the labels blank.
        If voltage.Length <> 2 Then
            Exit Sub
        End If
        StdPower_label.Text = GetLanguageText("STANDARD")
        StandardPower_label.Text = GetLanguageText("OPTION_" & voltage(0))
        StandardPower2_label.Text = GetLanguageText("OPTION_" & voltage(1))

    End Sub

#End Region

#Region "Effettua calcolo"


    Private Sub Calculate_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calculate_but.Click
        ' Results are cleared before the input check, so rejected input leaves an empty tree and
        ' grid.
        ClearCalcResult()
        Result_tree.Nodes.Clear()
        ' Mono keeps a removed child node as the selected node; File > Print tests for Nothing.
        Result_tree.SelectedNode = Nothing
        Detail_grid.DataSource = Nothing

        If Not Calculate_CheckInput() Then
            Exit Sub
        End If

        ' The diagram is cleared only once the input is accepted.
        ClearOperatingLimitsPic()

        ' Index 0 selects a compressor, 1 calculates one point, 2 builds a table.
        Select Case CalculationMode_combo.SelectedIndex

            Case 0 'Selezione di un compressore
                Calculate_Selection()

            Case 1 'Calcolo single point
                Calculate_SingleCalc()

            Case 2 'Calcolo dei valori tabulati
                Calculate_TabulateCalc()
        End Select

        SetResult()
        PaintCurrentOperatingLimitsDiagram()

    End Sub

#End Region

#Region "Visualizza Immagine compressore"

    Private Sub CompressorSize_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompressorSize_but.Click
        Dim PictureForm As Picture_frm = New Picture_frm()
        Dim rw As DataRow
        Dim rws() As DataRow

        If Result_tree.SelectedNode Is Nothing Then
            Exit Sub
        End If

        ' The placeholder node holds a string Tag, and a tagless top-level node has no parent.
        ' Both fail the cast or lookup and end here without opening the form.
        Try
            If Result_tree.SelectedNode.Tag Is Nothing Then
                rw = CType(Result_tree.SelectedNode.Parent.Tag, DataRow)
            Else
                rw = CType(Result_tree.SelectedNode.Tag, DataRow)
            End If
        Catch
            Exit Sub
        End Try

        rws = CompressorData.locitems.Select("CompressorName = '" & rw("CompressorName").ToString.Replace("'", "''") & "'", "id ASC")
        If rws.Length = 0 Then
            Exit Sub
        End If

        PictureForm.filename = ProgDir & "\cppic\" & rws(0)("Immagine").ToString
        PictureForm.comprname = rw("CompressorName").ToString

        PictureForm.ShowDialog()
        PictureForm.Dispose()

        ' The modal dialog may have covered these controls. Update repaints them at once.
        Detail_grid.Update()
        ASERCOM_pic.Update()
        OperatingLimits_pic.Update()
        OperatingLimitsLegend_pic.Update()

    End Sub

#End Region

#Region "Imposta il risultato nel tree"
    Private Sub SetResult()
        Dim node As TreeNode

        ' With no results a placeholder node is added. Its Tag is a string, not a DataRow.
        If CalcResult.locitems.Rows.Count = 0 Then
            node = New TreeNode()
            node.Text = "No compressors found"
            node.Tag = "nothing"
            Result_tree.Nodes.Add(node)
            Exit Sub
        End If

        ' Tabulated results open in their own dialog and the tree stays empty.
        If Project.CalcMode = CalculationModeItems.Tabulation Then
            SetTabulationResult()
            Exit Sub
        End If

        ' For group SCC in single-point mode with several rows only the first is added here. The
        ' branch below adds a single row, and no rows for SCC when there are several.
        If Project.CalcMode = CalculationModeItems.SingleCalc And CompressorGroup_combo.SelectedItem.ToString = "SCC" And CalcResult.locitems.Rows.Count > 1 Then
            SetOneResult(CalcResult.locitems.Rows(0))
        End If

        Select Case CalcResult.locitems.Rows.Count

            Case 1 'c'è solo un compressore

                SetOneResult(CalcResult.locitems.Rows(0))

            Case Else 'Ci sono diverse righe nella tabella

                If CompressorGroup_combo.SelectedItem.ToString <> "SCC" Then
                    Dim rw As DataRow
                    For Each rw In CalcResult.locitems.Rows
                        SetOneResult(rw)
                    Next
                End If

        End Select

        'Evidenzia il risultato migliore
        HighlightBestResult()
    End Sub

#End Region

#Region "Legge ed inserisce in tree singolo risultato"
    ''' <summary>
    ''' Adds one top-level node per result row. It has three groups: values at the evaporator,
    ''' values at the compressor and values at standard conditions.
    ''' </summary>
    Private Sub SetOneResult(ByVal rw As DataRow)
        Dim dblperc As Double
        Dim imperial As Boolean
        Dim noderevtc As TreeNode
        Dim noderevtc_at As TreeNode
        Dim noderevtc_st As TreeNode
        Dim noderevtc_qeu As TreeNode
        Dim noderevtc_p As TreeNode
        Dim noderevtc_qc As TreeNode
        Dim noderevtc_cop As TreeNode
        Dim noderevtc_g As TreeNode
        Dim noderevtc_i As TreeNode

        Dim noderevtc_tc_st As TreeNode
        Dim noderevtc_tc_p As TreeNode
        Dim noderevtc_tc_qc As TreeNode
        Dim noderevtc_tc_cop As TreeNode
        Dim noderevtc_tc_g As TreeNode
        Dim noderevtc_tc_i As TreeNode
        Dim noderevtc_at_qe As TreeNode

        Dim node As New TreeNode()

        noderevtc = New TreeNode()
        noderevtc_at = New TreeNode()
        noderevtc_st = New TreeNode()
        noderevtc_qeu = New TreeNode()
        noderevtc_p = New TreeNode()
        noderevtc_qc = New TreeNode()
        noderevtc_cop = New TreeNode()
        noderevtc_g = New TreeNode()
        noderevtc_i = New TreeNode()


        noderevtc_tc_st = New TreeNode()
        noderevtc_tc_p = New TreeNode()
        noderevtc_tc_qc = New TreeNode()
        noderevtc_tc_cop = New TreeNode()
        noderevtc_tc_g = New TreeNode()
        noderevtc_tc_i = New TreeNode()
        noderevtc_at_qe = New TreeNode()

        If ProgOptions.ProgramUnitSystem = 0 Then
            imperial = True
        Else
            imperial = False
        End If

        ' QE is divided by 1000 before comparing with QEtarget. QE = 10500 with a target of 10
        ' gives +5.00 %. A target of 0 gives an infinite or NaN percentage rather than an error.
        dblperc = (ToDouble(rw("QE")) / 1000 / Project.QEtarget - 1) * 100

        node.Text = rw("CompressorName").ToString
        node.Text += " -  QE = "
        node.Text += FormatNumber(ToDouble(rw("QE")), 0, UnitTypes.W, imperial)
        node.Text += " "
        node.Text += UnitText(UnitTypes.W, imperial)

        If Project.CalcMode = CalculationModeItems.Selection Then

            ' Positive deviations get an explicit plus sign. Negative ones already carry a minus.
            If dblperc > 0 Then
                node.Text += "= +" & FormatNumber(dblperc, 2, UnitTypes.none, imperial) & " %"
            Else
                node.Text += "= " & FormatNumber(dblperc, 2, UnitTypes.none, imperial) & " %"
            End If

        Else

            ' Outside selection mode a row beyond the operating limits gets only the warning text.
            ' It has no children and its Tag stays Nothing.
            If CBool(rw("OplimitOK")) = False Then
                node.Text = GetLanguageText("OPLIMITVIOLATION")
                GoTo Skip_all
            End If

        End If

        ' The row is stored on the node and on the three group nodes so they resolve directly. The
        ' value leaves have no Tag and resolve through their parent.
        node.Tag = rw

        'Temperature di riferimento
        noderevtc.Text = GetLanguageText("ATEVAPORATOR")
        noderevtc.Tag = rw
        'Condizioni riferite al compressore.
        noderevtc_at.Text = GetLanguageText("ATCOMPRESSOR")
        noderevtc_at.Tag = rw

        'Condizione standard
        noderevtc_st.Text = GetLanguageText("STANDARDCONDITION")
        noderevtc_st.Tag = rw

        With node.Nodes
            .Add(noderevtc)
            .Add(noderevtc_at)
            .Add(noderevtc_st)
        End With

        noderevtc_qeu.Text = GetLanguageText("COOLINGCAPACITY")
        noderevtc_qeu.Text += " = "
        noderevtc_qeu.Text += FormatNumber(ToDouble(rw("QE")), 0, UnitTypes.W, imperial)
        noderevtc_qeu.Text += " "
        noderevtc_qeu.Text += UnitText(UnitTypes.W, imperial)

        noderevtc_p.Text = GetLanguageText("POWERCONSUMPTION")
        noderevtc_p.Text += " = "
        ' Divided by 1000 before formatting as UnitTypes.Q. For example, 2350 shows as 2.35.
        noderevtc_p.Text += FormatNumber(ToDouble(rw("P")) / 1000, 2, UnitTypes.Q, imperial)
        noderevtc_p.Text += " "
        noderevtc_p.Text += UnitText(UnitTypes.Q, imperial)

        'inseriamo qc
        noderevtc_qc.Text = GetLanguageText("CONDENSINGCAP")
        noderevtc_qc.Text += " = "
        noderevtc_qc.Text += FormatNumber(ToDouble(rw("QC")) / 1000, 2, UnitTypes.Q, imperial)
        noderevtc_qc.Text += " "
        noderevtc_qc.Text += UnitText(UnitTypes.Q, imperial)

        'inseriamo il cop/eer
        noderevtc_cop.Text = GetLanguageText("COP")
        noderevtc_cop.Text += " = "
        noderevtc_cop.Text += FormatNumber(ToDouble(rw("COP")), 2, UnitTypes.none, imperial)

        'inseriamo g
        noderevtc_g.Text = GetLanguageText("MASSFLOW")
        noderevtc_g.Text += " = "
        ' Scaled by 3600, per second to per hour. For example, 0.05 shows as 180.00.
        noderevtc_g.Text += FormatNumber(ToDouble(rw("G")) * 3600, 2, UnitTypes.G, imperial)
        noderevtc_g.Text += " "
        noderevtc_g.Text += UnitText(UnitTypes.G, imperial)
        'inseriamo l'assorbimento
        noderevtc_i.Text = GetLanguageText("ABSORBEDCURRENT")
        noderevtc_i.Text += " = "
        noderevtc_i.Text += FormatNumber(ToDouble(rw("I")), 2, UnitTypes.I, imperial)
        noderevtc_i.Text += " "
        noderevtc_i.Text += UnitText(UnitTypes.I, imperial)

        With noderevtc.Nodes
            'inseriamo qe
            .Add(noderevtc_qeu)
            'Inseriamo la potenza elettrica effettiva.
            .Add(noderevtc_p)
            'Inseriamo il cop
            .Add(noderevtc_cop)
            'Inseriamo la portata di massa
            .Add(noderevtc_g)
            'Inseriamo l'assorbimento elettrico
            .Add(noderevtc_i)
        End With

        'inseriamo qe
        noderevtc_tc_st.Text = GetLanguageText("COOLINGCAPACITY")
        noderevtc_tc_st.Text += " = "
        noderevtc_tc_st.Text += FormatNumber(ToDouble(rw("QE_st")), 0, UnitTypes.W, imperial)
        noderevtc_tc_st.Text += " "
        noderevtc_tc_st.Text += UnitText(UnitTypes.W, imperial)

        'inseriamo la potenza
        noderevtc_tc_p.Text = GetLanguageText("POWERCONSUMPTION")
        noderevtc_tc_p.Text += " = "
        noderevtc_tc_p.Text += FormatNumber(ToDouble(rw("P_st")) / 1000, 2, UnitTypes.Q, imperial)
        noderevtc_tc_p.Text += " "
        noderevtc_tc_p.Text += UnitText(UnitTypes.Q, imperial)

        'inseriamo qc
        noderevtc_tc_qc.Text = GetLanguageText("CONDENSINGCAP")
        noderevtc_tc_qc.Text += " = "
        noderevtc_tc_qc.Text += FormatNumber(ToDouble(rw("QC_st")) / 1000, 2, UnitTypes.Q, imperial)
        noderevtc_tc_qc.Text += " "
        noderevtc_tc_qc.Text += UnitText(UnitTypes.Q, imperial)

        'inseriamo il cop/eer
        noderevtc_tc_cop.Text = GetLanguageText("COP")
        noderevtc_tc_cop.Text += " = "
        noderevtc_tc_cop.Text += FormatNumber(ToDouble(rw("COP_st")), 2, UnitTypes.none, imperial)

        'inseriamo g
        noderevtc_tc_g.Text = GetLanguageText("MASSFLOW")
        noderevtc_tc_g.Text += " = "
        noderevtc_tc_g.Text += FormatNumber(ToDouble(rw("G_st")) * 3600, 2, UnitTypes.G, imperial)
        noderevtc_tc_g.Text += " "
        noderevtc_tc_g.Text += UnitText(UnitTypes.G, imperial)

        'inseriamo l'assorbimento
        noderevtc_tc_i.Text = GetLanguageText("ABSORBEDCURRENT")
        noderevtc_tc_i.Text += " = "
        noderevtc_tc_i.Text += FormatNumber(ToDouble(rw("I_st")), 2, UnitTypes.I, imperial)
        noderevtc_tc_i.Text += " "
        noderevtc_tc_i.Text += UnitText(UnitTypes.I, imperial)


        With noderevtc_st.Nodes
            'inseriamo qe
            .Add(noderevtc_tc_st)
            'Inseriamo la potenza elettrica effettiva.
            .Add(noderevtc_tc_p)
            'Inseriamo qc
            .Add(noderevtc_tc_qc)

            .Add(noderevtc_tc_cop)

            'Inseriamo la portata di massa
            .Add(noderevtc_tc_g)
            'Inseriamo l'assorbimento elettrico
            .Add(noderevtc_tc_i)
        End With


        noderevtc_at_qe.Text = GetLanguageText("COOLINGCAPACITY")
        noderevtc_at_qe.Text += " = "

        noderevtc_at_qe.Text += FormatNumber(ToDouble(rw("QE_k")), 0, UnitTypes.W, imperial)
        noderevtc_at_qe.Text += " "
        noderevtc_at_qe.Text += UnitText(UnitTypes.W, imperial)
        noderevtc_at.Nodes.Add(noderevtc_at_qe)

        ' The condensing capacity at evaporator conditions is listed under the compressor group,
        ' not under the evaporator group.
        noderevtc_at.Nodes.Add(noderevtc_qc)

' Rows beyond the operating limits still reach the tree as a bare warning node.
Skip_all:

        'inseriamo il nodo nel tree
        Result_tree.Nodes.Add(node)
    End Sub

#End Region

#Region "Evidenzia il risultato migliore"

    ''' <summary>
    ''' Selects the node whose QE is relatively closest to the target. With a target of 10, values
    ''' of 9600 and 10300 give deltas of 0.04 and 0.03, so 10300 is chosen.
    ''' </summary>
    Private Sub HighlightBestResult()
        Dim FirstNode As Boolean
        Dim MinDelta As Double
        Dim bestnode As TreeNode
        Dim rwn As DataRow
        Dim noden As TreeNode

        With Result_tree

            If .Nodes.Count = 0 Then
                Exit Sub
            End If

            ' A single node is selected without reading its Tag, so the placeholder node is never
            ' cast.
            If .Nodes.Count = 1 Then
                .SelectedNode = .Nodes.Item(0)
                Exit Sub
            End If

            FirstNode = True
            bestnode = .Nodes.Item(0)

            For Each noden In .Nodes
                rwn = CType(noden.Tag, DataRow)
                ' An operating limit warning node has no row to compare.
                If rwn Is Nothing Then Continue For
                If FirstNode Then
                    MinDelta = Abs(ToDouble(rwn("QE")) / 1000 / Project.QEtarget - 1)
                    bestnode = noden
                Else
                    ' The comparison is strict, so on a tie the earlier node stays selected.
                    If Abs(ToDouble(rwn("QE")) / 1000 / Project.QEtarget - 1) < MinDelta Then
                        bestnode = noden
                        MinDelta = Math.Abs(ToDouble(rwn("QE")) / 1000 / Project.QEtarget - 1)
                    End If
                End If
                FirstNode = False
            Next
            .SelectedNode = bestnode
        End With


    End Sub
#End Region

#Region "Imposta risultato tabulato"

    'Imposta come risultato per il calcolo tabulato
    Private Sub SetTabulationResult()
        ' Shows the table in a modal dialog. A unit setting of 0 passes True for the program flag
        ' and for the print flag.
        Dim tt As TabResult_frm = New TabResult_frm()

        tt.CalcResult = CalcResult.locitems

        If ProgOptions.ProgramUnitSystem = 0 Then
            tt.siunits_prog = True
        Else
            tt.siunits_prog = False
        End If

        If ProgOptions.PrintOutUnitSystem = 0 Then
            tt.siunits_print = True
        Else
            tt.siunits_print = False
        End If

        tt.ShowDialog()
        tt.Dispose()

    End Sub
#End Region

#Region "Clear Operating limits Pic"
    ''' <summary>
    ''' Drawing through CreateGraphics is not kept. The next repaint of a control shows its Image
    ''' again.
    ''' </summary>
    Private Sub ClearOperatingLimitsPic()
        With OperatingLimits_pic
            Using g As Graphics = .CreateGraphics
                g.Clear(Color.White)
            End Using
        End With
        With OperatingLimitsLegend_pic
            Using g As Graphics = .CreateGraphics
                g.Clear(Color.White)
            End Using
        End With

    End Sub

#End Region

#Region "Converte Operating Diagram and Legend in Large Form"
    Private Sub OperatingLimits_pic_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperatingLimits_pic.DoubleClick, OperatingLimitsLegend_pic.DoubleClick
        Dim diagform As LargeOperatingLimits_frm = New LargeOperatingLimits_frm
        Dim rws() As DataRow

        ' The Tag holds the plotted points as DataRow(). It stays Nothing until a diagram has been
        ' drawn.
        If OperatingLimits_pic.Tag Is Nothing Then
            Exit Sub
        End If

        With diagform
            .Project = Project
            .points = CType(OperatingLimits_pic.Tag, DataRow())

            ' The first point's compressor and refrigerant find the catalogue row. Its group then
            ' selects the special operating limits.
            rws = Compressor.locitems.Select( _
                "CompressorName = '" & CStr(.points(0)("compr")).Replace("'", "''") & _
                "' AND RefrigerantName = '" & CStr(.points(0)("ref")).Replace("'", "''") & "'", "id ASC")

            .pointssp = OperatingLimitsSpecial.locitems.Select( _
                "CompressorGroup = '" & CStr(rws(0)("CompressorGroup")).Replace("'", "''") & _
                    "' AND Refrigerant = '" & CStr(rws(0)("RefrigerantName")).Replace("'", "''") & "'", "id ASC")


            .ShowDialog()
            .Dispose()
        End With
    End Sub

#End Region


End Class
