' Handles the compressor-selection form's combo and button events, runs a calculation, and shows
' the results. Calculate_but_Click clears the old output, validates input, dispatches on the
' calculation mode and then calls SetResult. SetResult either opens a tabulation dialog or fills
' Result_tree through SetOneResult, then HighlightBestResult picks the node closest to the target
' capacity. Each result node carries its DataRow in Tag, directly or through its parent.
' PrintPage2, CompressorSize_but_Click and the legend dialog read those rows back, together with
' the shared CompressorData, CompressorOptions and OperatingLimits tables, to print a product page
' or open detail forms.
Imports System.Math
Imports System.Data.OleDb
Imports SelbeDor
Imports SelbeDor.CoolPack

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Print Page 2"
    ''' <summary>
    ''' Print handler for the second page: the compressor photo on top, then the heading, then
    ''' options and power-supply entries in two side-by-side columns, then accessories below the
    ''' taller column. It works on the tree's selected node and exits early when the compressor has
    ''' no row in CompressorData.
    ''' </summary>
    Private Sub PrintPage2(ByVal sender As Object, ByVal ev As Drawing.Printing.PrintPageEventArgs)
        Dim imagelen As Integer
        Dim x() As Integer = New Integer(5) {}
        Dim s() As String = New String(5) {}
        Dim imagerect, r As Rectangle
        Dim stringsize As SizeF
        Dim stringrect As RectangleF
        Dim imagefile As String
        Dim imagepic As Bitmap
        Dim rw, rwc As DataRow
        Dim lineheight As Integer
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
            ' Third-level value nodes such as the cooling-capacity line get no Tag in
            ' SetOneResult, so the row is taken from the parent group node, which carries it.
            rw = CType(Result_tree.SelectedNode.Parent.Tag, DataRow)
        Else
            rw = CType(Result_tree.SelectedNode.Tag, DataRow)
        End If

        If ProgOptions.PrintOutUnitSystem = UnitSystemTypes.SI Then
            siunits = True
        Else
            siunits = False
        End If

        'definiamo il compressore in OK

        rws = CompressorData.locitems.Select("CompressorName = '" & rw("CompressorName").ToString.Replace("'", "''") & "'", "id ASC")

        ' Without a catalogue row there is no group, image or option list to print, so the page is
        ' left blank.
        If rws.Length = 0 Then
            Exit Sub
        End If

        rwc = rws(0)

        'Inizio del disegno della pagina

        r.X = ev.PageBounds.Width / 20
        r.Y = ev.PageBounds.Height / 20
        r.Width = ev.PageBounds.Width * 18 / 20
        r.Height = ev.PageBounds.Height * 18 / 20

        ' Column positions are percentages of the frame width: label and text of the left column
        ' at 2% and 12%, label and text of the right column at 52% and 62%. With Width=765 and
        ' X=42, x(1) comes to about 134 and x(4) to about 516.
        x(0) = r.X + r.Width * 2 / 100
        x(1) = r.X + r.Width * 12 / 100
        x(2) = r.X + r.Width * 45 / 100
        x(3) = r.X + r.Width * 52 / 100
        x(4) = r.X + r.Width * 62 / 100
        x(5) = r.X + r.Width * 98 / 100

        With ev.Graphics
            'Stampa fotografia prodotto.
            imagefile = ProgDir & "\cppic\" & rwc("immagine").ToString
            ' A .bmp is preferred over a .jpg with the same base name; when neither exists the
            ' photo, frame and divider are skipped.
            If System.IO.File.Exists(imagefile + ".bmp") = True Then
                imagefile = imagefile + ".bmp"
            ElseIf System.IO.File.Exists(imagefile + ".jpg") = True Then
                imagefile = imagefile + ".jpg"
            Else
                GoTo nopic
            End If
            imagepic = Image.FromStream(IO.File.OpenRead(imagefile))
            ' The photo is scaled to the frame width with its aspect ratio kept, so a 400x200
            ' image in a 765-wide frame takes about 382 pixels of height.
            imagelen = r.Width * imagepic.Height / imagepic.Width

            imagerect.X = r.X + 1
            imagerect.Y = r.Y + 1
            imagerect.Width = r.Width - 4
            imagerect.Height = imagelen - 2
            .DrawImage(imagepic, imagerect)
            .DrawRectangle(Pens.Black, r)
            .DrawLine(Pens.Black, r.Left, r.Top + imagelen, r.Right, r.Top + imagelen)
nopic:

            ' When the photo was skipped, imagelen is still 0, so the text starts one percent of
            ' the frame height below the frame top.
            ystart = (r.Top + imagelen) + r.Height / 100
            lineheight = r.Height / 80
            ypos = ystart

            'Stampa Testata della pagina.
            s(0) = GetLanguageTextPrint("COMPRESSOR")
            s(1) = ""
            s(2) = ""
            s(3) = rwc("CompressorGroup").ToString & " " & rw("CompressorName").ToString
            s(4) = ""
            s(5) = ""

            PrintOneLine(ev.Graphics, s, x, ypos, pfont18)
            ypos += 3 * lineheight
            ' Both option columns start from this y, so it is remembered before the left column
            ' moves ypos.
            old_stringrect_y = ypos

            'stampa opzionali
            s(0) = GetLanguageTextPrint("OPTIONS")
            s(1) = ""
            s(2) = ""
            s(3) = ""
            s(4) = ""
            s(5) = ""

            PrintOneLine(ev.Graphics, s, x, ypos, pfont12)
            rwo = CompressorOptions.locitems.Select("CompressorName = '" & CStr(rwc("CompressorName")).Replace("'", "''") & "'", _
                                                                      "OptionStandard DESC")
            ypos += lineheight
            ' From here on the step is halved, for example from 12 to 6 pixels, so the item lists
            ' are spaced more tightly than the headings.
            lineheight = 5 * lineheight / 10

            For Each rwoc As DataRow In rwo
                ' The first character of OptionCode selects the section: "A" entries go to the
                ' options column, "V" to power supply and "N" to accessories; any other code is
                ' not printed.
                optype = CStr(rwoc("OptionCode")).Substring(0, 1)
                If optype = "A" Then
                    ypos += lineheight
                    If CBool(rwoc("OptionStandard")) Then
                        s(0) = GetLanguageTextPrint("STANDARD")
                    Else
                        s(0) = GetLanguageTextPrint("OPTIONAL")
                    End If
                    s(1) = GetLanguageTextPrint("OPTION_" & CStr(rwoc("OptionCode")))
                    ' Options whose translated text is empty are skipped entirely, label included,
                    ' so they use no vertical space.
                    If s(1).Length > 0 Then
                        .DrawString(s(0), pfontbase, Brushes.Black, x(0), ypos)
                        stringrect.X = x(1)
                        stringrect.Y = ypos
                        stringrect.Width = r.Width * 48 / 100 - x(1)
                        stringsize.Width = stringrect.Width
                        stringsize.Height = 1000
                        ' The height is measured with the column width fixed and a 1000-pixel cap,
                        ' so wrapped text moves ypos down by its real wrapped height.
                        stringrect.Height = .MeasureString(s(1), pfontbase, stringsize).Height
                        .DrawString(s(1), pfontbase, Brushes.Black, stringrect)
                        ypos += stringrect.Height
                    End If
                End If
            Next
            ' The end of the left column is saved because ypos is reset for the right column.
            new_stringrect_y = ypos + lineheight

            'stampa Alimentazione
            ypos = old_stringrect_y
            s(1) = GetLanguageTextPrint("POWERSUPPLY")
            .DrawString(s(1), pfont12, Brushes.Black, x(3), ypos)
            ypos += 2 * lineheight
            For Each rwoc As DataRow In rwo
                optype = CStr(rwoc("OptionCode")).Substring(0, 1)
                If optype = "V" Then
                    ypos += lineheight
                    If CBool(rwoc("OptionStandard")) Then
                        s(0) = GetLanguageTextPrint("STANDARD")
                    Else
                        s(0) = GetLanguageTextPrint("OPTIONAL")
                    End If
                    s(1) = GetLanguageTextPrint("OPTION_" & CStr(rwoc("OptionCode")))
                    .DrawString(s(0), pfontbase, Brushes.Black, x(3), ypos)
                    stringrect.X = x(4)
                    stringrect.Y = ypos
                    stringrect.Width = r.Width * 98 / 100 - x(4)
                    stringsize.Width = stringrect.Width
                    stringsize.Height = 1000
                    stringrect.Height = .MeasureString(s(1), pfontbase, stringsize).Height
                    .DrawString(s(1), pfontbase, Brushes.Black, stringrect)
                    ypos += stringrect.Height
                End If
            Next
            ' Accessories must begin below whichever column ended lower, so the larger of the two
            ' end positions is kept.
            new_stringrect_y = System.Math.Max(new_stringrect_y, ypos + lineheight)

            'stampa accessori
            ypos = new_stringrect_y
            ' Accessories print with an empty label and a wider text block, up to 95% of the frame
            ' width.
            For Each rwoc As DataRow In rwo
                optype = CStr(rwoc("OptionCode")).Substring(0, 1)
                If optype = "N" Then
                    ypos += lineheight
                    s(0) = ""
                    s(1) = GetLanguageTextPrint("OPTION_" & CStr(rwoc("OptionCode")))
                    If s(1).Length > 0 Then
                        .DrawString(s(0), pfontbase, Brushes.Black, x(0), ypos)
                        stringrect.X = x(1)
                        stringrect.Y = ypos
                        stringrect.Width = r.Width * 95 / 100 - x(1)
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

    ''' <summary>
    ''' Each handler here calls GetData with the changed control before any dependent refresh; a
    ''' mode change also re-enables fields, so it refreshes texts and values after that.
    ''' </summary>
    Private Sub CalculationMode_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculationMode_combo.SelectedIndexChanged
        GetData(sender, "C")
        CalculationModeFieldActivate()
        SetLanguageTexts()
        SetData()
    End Sub

    Private Sub CompressorGroup_combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompressorGroup_combo.SelectedIndexChanged
        CompressorGroupRefrigerantList()
        ' The ATEX button is only toggled while the group combo is visible; otherwise it keeps its
        ' current state. Groups whose name starts with "HE" show it.
        If Me.CompressorGroup_combo.Visible Then
            If Me.CompressorGroup_combo.SelectedItem.ToString.Substring(0, 2) = "HE" Then
                Me.ATEXinfo_but.Visible = True
            Else
                Me.ATEXinfo_but.Visible = False
            End If
        End If
    End Sub

    Private Sub Compressor_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Compressor_combo.SelectedIndexChanged
        GetData(sender, "C")
        ' A new compressor also refreshes the standard-voltage labels from the catalogue.
        SetStandardVoltage()
    End Sub

    Private Sub Refrigerant_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Refrigerant_combo.SelectedIndexChanged
        GetData(sender, "C")
        ReinitializeOpValue()
        ' In Selection mode the refrigerant narrows the compressor list; in the other modes it
        ' rebuilds the group list for that refrigerant and then the group's list.
        If (CalculationMode_combo.SelectedIndex = CalculationModeItems.Selection) Then
            CompressorRefrigerantList()
        Else
            DefineCompressorGroupListForRefrigerant()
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
        ' Temperature-mode and subcooling changes refresh both captions and unit captions before
        ' SetData writes the values back.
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
    ''' Fills the three standard-voltage labels from the TensioneStd column of the chosen
    ''' compressor, which holds two option codes joined by "-".
    ''' </summary>
    Private Sub SetStandardVoltage()
        Dim rw As DataRow
        Dim rws() As DataRow
        Dim voltage() As String
        Dim separator() As Char = {CChar("-")}

        ' The labels are cleared first, so every early exit leaves them blank instead of showing
        ' the previous compressor's voltage.
        StandardPower_label.Text = ""
        StandardPower2_label.Text = ""
        StdPower_label.Text = ""

        If Compressor_combo.SelectedItem Is Nothing Then
            Exit Sub
        End If

        rws = CompressorData.locitems.Select("CompressorName = '" & Compressor_combo.SelectedItem.ToString.Replace("'", "''") & "'", "id ASC")
        ' Zero or several catalogue rows for the name both count as no usable standard.
        If rws.Length <> 1 Then
            Exit Sub
        End If

        rw = rws(0)
        voltage = CStr(rw("TensioneStd")).Split(separator)
        ' A value such as "X-Y" yields the texts for OPTION_X and OPTION_Y; one without a dash, or
        ' with more than one, leaves the labels empty.
        If voltage.Length <> 2 Then
            Exit Sub
        End If
        StdPower_label.Text = GetLanguageText("STANDARD")
        StandardPower_label.Text = GetLanguageText("OPTION_" & voltage(0))
        StandardPower2_label.Text = GetLanguageText("OPTION_" & voltage(1))

    End Sub

#End Region

#Region "Effettua calcolo"


    ''' <summary>
    ''' Runs one calculation: old results are cleared, input is checked, the mode-specific routine
    ''' fills CalcResult, then the tree and the operating-limits diagram are rebuilt.
    ''' </summary>
    Private Sub Calculate_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calculate_but.Click
        ClearCalcResult()
        Result_tree.Nodes.Clear()
        ' Mono keeps a removed child node as the selected node; File > Print tests for Nothing.
        Result_tree.SelectedNode = Nothing
        Detail_grid.DataSource = Nothing

        ' On invalid input the result area stays empty and the previous diagram is not cleared.
        If Not Calculate_CheckInput() Then
            Exit Sub
        End If

        ClearOperatingLimitsPic()

        ' The mode is read from the combo here; SetResult later branches on Project.CalcMode.
        Select Case CalculationMode_combo.SelectedIndex

            Case CalculationModeItems.Selection 'Selezione di un compressore
                Calculate_Selection()

            Case CalculationModeItems.SingleCalc 'Calcolo single point
                Calculate_SingleCalc()

            Case CalculationModeItems.Tabulation 'Calcolo dei valori tabulati
                Calculate_TabulateCalc()
        End Select

        SetResult()
        PaintCurrentOperatingLimitsDiagram()

    End Sub

#End Region

#Region "Visualizza Immagine compressore"

    ''' <summary>
    ''' Opens a modal picture window for the compressor of the selected result node.
    ''' </summary>
    Private Sub CompressorSize_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompressorSize_but.Click
        Dim PictureForm As Picture_frm = New Picture_frm()
        Dim rw As DataRow
        Dim rws() As DataRow

        If Result_tree.SelectedNode Is Nothing Then
            Exit Sub
        End If

        ' The Try covers nodes that carry no row: the "No compressors found" node has a String Tag
        ' that cannot be cast to DataRow, and an operating-limit warning node has no Tag and no
        ' parent; both end the handler quietly.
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

        ' The image path is given without an extension; the picture form receives it as stored in
        ' the catalogue.
        PictureForm.filename = ProgDir & "\cppic\" & rws(0)("Immagine").ToString
        PictureForm.comprname = rw("CompressorName").ToString

        PictureForm.ShowDialog()
        PictureForm.Dispose()

        ' The result controls are repainted at once so that areas covered by the closed dialog are
        ' redrawn.
        Detail_grid.Update()
        ASERCOM_pic.Update()
        OperatingLimits_pic.Update()
        OperatingLimitsLegend_pic.Update()

    End Sub

#End Region

#Region "Imposta il risultato nel tree"
    ''' <summary>
    ''' Turns CalcResult into tree nodes, or into the tabulation dialog, and then selects the best
    ''' node.
    ''' </summary>
    Private Sub SetResult()
        Dim node As TreeNode

        ' The placeholder node gets a String Tag, and the method returns before
        ' HighlightBestResult, whose cast to DataRow would reject it.
        If CalcResult.locitems.Rows.Count = 0 Then
            node = New TreeNode()
            node.Text = "No compressors found"
            node.Tag = "nothing"
            Result_tree.Nodes.Add(node)
            Exit Sub
        End If

        ' Tabulated results go to their own dialog, and the tree stays empty.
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

                ' A single row is added as the only node; HighlightBestResult then just selects
                ' it.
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
    ''' Builds one top-level node for a result row, with three child groups: evaporator values,
    ''' compressor values and standard-condition values. Each of those groups lists capacity, power,
    ''' COP, mass flow and current.
    ''' </summary>
    Private Sub SetOneResult(ByVal rw As DataRow)
        Dim dblperc As Double
        Dim siunits As Boolean
        Dim node_evaporator As TreeNode
        Dim node_compressor As TreeNode
        Dim node_standard As TreeNode
        Dim node_evaporator_qe As TreeNode
        Dim node_evaporator_p As TreeNode
        Dim node_evaporator_qc As TreeNode
        Dim node_evaporator_cop As TreeNode
        Dim node_evaporator_g As TreeNode
        Dim node_evaporator_i As TreeNode

        Dim node_standard_qe As TreeNode
        Dim node_standard_p As TreeNode
        Dim node_standard_qc As TreeNode
        Dim node_standard_cop As TreeNode
        Dim node_standard_g As TreeNode
        Dim node_standard_i As TreeNode
        Dim node_compressor_qe As TreeNode

        Dim node As New TreeNode()

        node_evaporator = New TreeNode()
        node_compressor = New TreeNode()
        node_standard = New TreeNode()
        node_evaporator_qe = New TreeNode()
        node_evaporator_p = New TreeNode()
        node_evaporator_qc = New TreeNode()
        node_evaporator_cop = New TreeNode()
        node_evaporator_g = New TreeNode()
        node_evaporator_i = New TreeNode()


        node_standard_qe = New TreeNode()
        node_standard_p = New TreeNode()
        node_standard_qc = New TreeNode()
        node_standard_cop = New TreeNode()
        node_standard_g = New TreeNode()
        node_standard_i = New TreeNode()
        node_compressor_qe = New TreeNode()

        ' Tree text follows the program's unit setting, while printing uses PrintOutUnitSystem.
        If ProgOptions.ProgramUnitSystem = UnitSystemTypes.SI Then
            siunits = True
        Else
            siunits = False
        End If

        ' Percentage deviation of the capacity from the target after QE is divided by 1000; for
        ' example QE=10500 with QEtarget=10 gives +5.00 %, and QE=9500 gives -5.00 %.
        dblperc = (ToDouble(rw("QE")) / 1000 / Project.QEtarget - 1) * 100

        node.Text = rw("CompressorName").ToString
        node.Text += " -  QE = "
        node.Text += FormatNumber(ToDouble(rw("QE")), 0, UnitTypes.W, siunits)
        node.Text += " "
        node.Text += UnitText(UnitTypes.W, siunits)

        If Project.CalcMode = CalculationModeItems.Selection Then

            ' Only positive deviations get an explicit "+"; negative numbers already carry their
            ' sign.
            If dblperc > 0 Then
                node.Text += "= +" & FormatNumber(dblperc, 2, UnitTypes.none, siunits) & " %"
            Else
                node.Text += "= " & FormatNumber(dblperc, 2, UnitTypes.none, siunits) & " %"
            End If

        Else

            ' Outside Selection mode, a row outside the operating limits becomes a single warning
            ' node with no children and no Tag, because the jump skips every assignment below.
            If CBool(rw("OplimitOK")) = False Then
                node.Text = GetLanguageText("OPLIMITVIOLATION")
                GoTo Skip_all
            End If

        End If

        ' The row is stored on the top node and on each group node so that handlers can reach it
        ' from any level; value nodes leave Tag empty and are resolved through their parent.
        node.Tag = rw

        'Temperature di riferimento
        node_evaporator.Text = GetLanguageText("ATEVAPORATOR")
        node_evaporator.Tag = rw
        'Condizioni riferite al compressore.
        node_compressor.Text = GetLanguageText("ATCOMPRESSOR")
        node_compressor.Tag = rw

        'Condizione standard
        node_standard.Text = GetLanguageText("STANDARDCONDITION")
        node_standard.Tag = rw

        With node.Nodes
            .Add(node_evaporator)
            .Add(node_compressor)
            .Add(node_standard)
        End With

        node_evaporator_qe.Text = GetLanguageText("COOLINGCAPACITY")
        node_evaporator_qe.Text += " = "
        node_evaporator_qe.Text += FormatNumber(ToDouble(rw("QE")), 0, UnitTypes.W, siunits)
        node_evaporator_qe.Text += " "
        node_evaporator_qe.Text += UnitText(UnitTypes.W, siunits)

        node_evaporator_p.Text = GetLanguageText("POWERCONSUMPTION")
        node_evaporator_p.Text += " = "
        ' Power and condensing capacity are divided by 1000 and shown with two decimals in the Q
        ' unit, while cooling capacity keeps the W unit with no decimals.
        node_evaporator_p.Text += FormatNumber(ToDouble(rw("P")) / 1000, 2, UnitTypes.Q, siunits)
        node_evaporator_p.Text += " "
        node_evaporator_p.Text += UnitText(UnitTypes.Q, siunits)

        'inseriamo qc
        node_evaporator_qc.Text = GetLanguageText("CONDENSINGCAP")
        node_evaporator_qc.Text += " = "
        node_evaporator_qc.Text += FormatNumber(ToDouble(rw("QC")) / 1000, 2, UnitTypes.Q, siunits)
        node_evaporator_qc.Text += " "
        node_evaporator_qc.Text += UnitText(UnitTypes.Q, siunits)

        'inseriamo il cop/eer
        node_evaporator_cop.Text = GetLanguageText("COP")
        node_evaporator_cop.Text += " = "
        node_evaporator_cop.Text += FormatNumber(ToDouble(rw("COP")), 2, UnitTypes.none, siunits)

        'inseriamo g
        node_evaporator_g.Text = GetLanguageText("MASSFLOW")
        node_evaporator_g.Text += " = "
        ' Mass flow is multiplied by 3600 before it is formatted in the G unit.
        node_evaporator_g.Text += FormatNumber(ToDouble(rw("G")) * 3600, 2, UnitTypes.G, siunits)
        node_evaporator_g.Text += " "
        node_evaporator_g.Text += UnitText(UnitTypes.G, siunits)
        'inseriamo l'assorbimento
        node_evaporator_i.Text = GetLanguageText("ABSORBEDCURRENT")
        node_evaporator_i.Text += " = "
        node_evaporator_i.Text += FormatNumber(ToDouble(rw("I")), 2, UnitTypes.I, siunits)
        node_evaporator_i.Text += " "
        node_evaporator_i.Text += UnitText(UnitTypes.I, siunits)

        ' The condensing-capacity node built above is not added to this group; it is placed under
        ' the compressor group further down.
        With node_evaporator.Nodes
            'inseriamo qe
            .Add(node_evaporator_qe)
            'Inseriamo la potenza elettrica effettiva.
            .Add(node_evaporator_p)
            'Inseriamo il cop
            .Add(node_evaporator_cop)
            'Inseriamo la portata di massa
            .Add(node_evaporator_g)
            'Inseriamo l'assorbimento elettrico
            .Add(node_evaporator_i)
        End With

        'inseriamo qe
        node_standard_qe.Text = GetLanguageText("COOLINGCAPACITY")
        node_standard_qe.Text += " = "
        ' The standard-condition group reads the same quantities from the columns with the _st
        ' suffix.
        node_standard_qe.Text += FormatNumber(ToDouble(rw("QE_st")), 0, UnitTypes.W, siunits)
        node_standard_qe.Text += " "
        node_standard_qe.Text += UnitText(UnitTypes.W, siunits)

        'inseriamo la potenza
        node_standard_p.Text = GetLanguageText("POWERCONSUMPTION")
        node_standard_p.Text += " = "
        node_standard_p.Text += FormatNumber(ToDouble(rw("P_st")) / 1000, 2, UnitTypes.Q, siunits)
        node_standard_p.Text += " "
        node_standard_p.Text += UnitText(UnitTypes.Q, siunits)

        'inseriamo qc
        node_standard_qc.Text = GetLanguageText("CONDENSINGCAP")
        node_standard_qc.Text += " = "
        node_standard_qc.Text += FormatNumber(ToDouble(rw("QC_st")) / 1000, 2, UnitTypes.Q, siunits)
        node_standard_qc.Text += " "
        node_standard_qc.Text += UnitText(UnitTypes.Q, siunits)

        'inseriamo il cop/eer
        node_standard_cop.Text = GetLanguageText("COP")
        node_standard_cop.Text += " = "
        node_standard_cop.Text += FormatNumber(ToDouble(rw("COP_st")), 2, UnitTypes.none, siunits)

        'inseriamo g
        node_standard_g.Text = GetLanguageText("MASSFLOW")
        node_standard_g.Text += " = "
        node_standard_g.Text += FormatNumber(ToDouble(rw("G_st")) * 3600, 2, UnitTypes.G, siunits)
        node_standard_g.Text += " "
        node_standard_g.Text += UnitText(UnitTypes.G, siunits)

        'inseriamo l'assorbimento
        node_standard_i.Text = GetLanguageText("ABSORBEDCURRENT")
        node_standard_i.Text += " = "
        node_standard_i.Text += FormatNumber(ToDouble(rw("I_st")), 2, UnitTypes.I, siunits)
        node_standard_i.Text += " "
        node_standard_i.Text += UnitText(UnitTypes.I, siunits)


        With node_standard.Nodes
            'inseriamo qe
            .Add(node_standard_qe)
            'Inseriamo la potenza elettrica effettiva.
            .Add(node_standard_p)
            'Inseriamo qc
            .Add(node_standard_qc)

            .Add(node_standard_cop)

            'Inseriamo la portata di massa
            .Add(node_standard_g)
            'Inseriamo l'assorbimento elettrico
            .Add(node_standard_i)
        End With


        node_compressor_qe.Text = GetLanguageText("COOLINGCAPACITY")
        node_compressor_qe.Text += " = "

        ' The compressor group shows QE_k and then the condensing capacity built for the
        ' evaporator group, so that one node appears under the compressor heading.
        node_compressor_qe.Text += FormatNumber(ToDouble(rw("QE_k")), 0, UnitTypes.W, siunits)
        node_compressor_qe.Text += " "
        node_compressor_qe.Text += UnitText(UnitTypes.W, siunits)
        node_compressor.Nodes.Add(node_compressor_qe)

        node_compressor.Nodes.Add(node_evaporator_qc)

' Both the full result and the warning-only node reach this point, so every row adds exactly one
' top-level node.
Skip_all:

        'inseriamo il nodo nel tree
        Result_tree.Nodes.Add(node)
    End Sub

#End Region

#Region "Evidenzia il risultato migliore"

    ''' <summary>
    ''' Selects the top-level node whose cooling capacity is closest to Project.QEtarget in relative
    ''' terms.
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

            ' A single node is selected without comparison, even when it is a warning node with no
            ' row.
            If .Nodes.Count = 1 Then
                .SelectedNode = .Nodes.Item(0)
                Exit Sub
            End If

            FirstNode = True
            bestnode = .Nodes.Item(0)

            ' For each row node the gap is |QE/1000/QEtarget - 1|. With target 10, QE=9600 gives
            ' 0.04 and QE=10300 gives 0.03, so the second node wins. The comparison is strict, so
            ' on a tie the earlier node is kept.
            For Each noden In .Nodes
                rwn = CType(noden.Tag, DataRow)
                ' An operating limit warning node has no row to compare.
                If rwn Is Nothing Then Continue For
                If FirstNode Then
                    MinDelta = Abs(ToDouble(rwn("QE")) / 1000 / Project.QEtarget - 1)
                    bestnode = noden
                Else
                    If Abs(ToDouble(rwn("QE")) / 1000 / Project.QEtarget - 1) < MinDelta Then
                        bestnode = noden
                        MinDelta = Math.Abs(ToDouble(rwn("QE")) / 1000 / Project.QEtarget - 1)
                    End If
                End If
                ' FirstNode is cleared only after a node with a row, so leading warning nodes do
                ' not disturb the first comparison; if no node has a row, the first node stays
                ' selected.
                FirstNode = False
            Next
            .SelectedNode = bestnode
        End With


    End Sub
#End Region

#Region "Imposta risultato tabulato"

    'Imposta come risultato per il calcolo tabulato
    Private Sub SetTabulationResult()
        ' The results table and both unit flags (display and print) are handed to a modal dialog
        ' that is disposed once it closes.
        Dim tabform As TabResult_frm = New TabResult_frm()

        tabform.CalcResult = CalcResult.locitems

        If ProgOptions.ProgramUnitSystem = UnitSystemTypes.SI Then
            tabform.siunits_prog = True
        Else
            tabform.siunits_prog = False
        End If

        If ProgOptions.PrintOutUnitSystem = UnitSystemTypes.SI Then
            tabform.siunits_print = True
        Else
            tabform.siunits_print = False
        End If

        tabform.ShowDialog()
        tabform.Dispose()

    End Sub
#End Region

#Region "Clear Operating limits Pic"
    ''' <summary>
    ''' Clears both diagram boxes by drawing white on their current surface; the Using blocks
    ''' release each Graphics object straight after the clear.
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
    ''' <summary>
    ''' Handles a double-click on either the diagram or its legend. It opens an enlarged diagram
    ''' using the point rows kept in the diagram's Tag, and does nothing while no diagram has been
    ''' drawn.
    ''' </summary>
    Private Sub OperatingLimits_pic_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperatingLimits_pic.DoubleClick, OperatingLimitsLegend_pic.DoubleClick
        Dim diagform As LargeOperatingLimits_frm = New LargeOperatingLimits_frm
        Dim rws() As DataRow

        If OperatingLimits_pic.Tag Is Nothing Then
            Exit Sub
        End If

        With diagform
            .Project = Project
            .points = CType(OperatingLimits_pic.Tag, DataRow())

            ' The compressor and refrigerant are taken from the first point row and looked up in
            ' Compressor to find the group; apostrophes are doubled so that names containing them
            ' stay valid DataTable.Select literals.
            rws = Compressor.locitems.Select( _
                "CompressorName = '" & CStr(.points(0)("compr")).Replace("'", "''") & _
                "' AND RefrigerantName = '" & CStr(.points(0)("ref")).Replace("'", "''") & "'", "id ASC")

            ' Special operating-limit rows are matched by the group found above and by the
            ' refrigerant, sorted by id so the points keep their stored order.
            .pointssp = OperatingLimitsSpecial.locitems.Select( _
                "CompressorGroup = '" & CStr(rws(0)("CompressorGroup")).Replace("'", "''") & _
                    "' AND Refrigerant = '" & CStr(rws(0)("RefrigerantName")).Replace("'", "''") & "'", "id ASC")


            .ShowDialog()
            .Dispose()
        End With
    End Sub

#End Region


End Class
