Imports SelbeDor.CoolPack

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Print Page 1"
    ''' <summary>
    ''' Prints the first data sheet page in the print-out language and units: the logo, the project,
    ''' the compressor and refrigerant, the operating conditions, the values of the selected result
    ''' at evaporator, at compressor and at standard conditions, and the operating limits diagram
    ''' with its legends.
    ''' </summary>
    Private Sub PrintPage1(ByVal sender As Object, ByVal ev As Drawing.Printing.PrintPageEventArgs)
        Dim rw As DataRow
        Dim rws() As DataRow
        Dim r, rect1, rec2 As Rectangle
        Dim x() As Integer = New Integer(2) {}
        Dim ypos, lineheight As Integer
        Dim pfontbase, pfont12, pfont18 As Drawing.Font
        Dim siunits As Boolean
        Dim group, text As String

        ' Three Arial fonts are set in GraphicsUnit.Pixel: 10 for indented label lines, 12 for
        ' headings and project lines, and 18 for the compressor title.
        pfontbase = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel, 0)
        pfont12 = New Drawing.Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel, 0)
        pfont18 = New Drawing.Font("Arial", 18, FontStyle.Regular, GraphicsUnit.Pixel, 0)

        'definiamo il dato sul compressore
        If Result_tree.SelectedNode.Tag Is Nothing Then
            ' A selected node without a Tag takes the result row from its parent's Tag, so both a
            ' result node and its child print the same result.
            rw = CType(Result_tree.SelectedNode.Parent.Tag, DataRow)
        Else
            rw = CType(Result_tree.SelectedNode.Tag, DataRow)
        End If

        ' The print-out unit system is used here, not the program unit system, so the sheet can
        ' use different units from the screen.
        siunits = (ProgOptions.PrintOutUnitSystem = UnitSystemTypes.SI)

        ' Single quotes are doubled so that names containing an apostrophe still form a valid
        ' DataTable filter. Rows are sorted by id, and the group is taken from the first match.
        rws = Compressor.locitems.Select("CompressorName = '" & rw("CompressorName").ToString.Replace("'", "''") & "' AND RefrigerantName = '" & rw("Refrigerant").ToString.Replace("'", "''") & "'", "id ASC")
        ' If no catalogue row matches the compressor and refrigerant, nothing at all is drawn on
        ' the page.
        If rws.Length = 0 Then
            Exit Sub
        End If
        group = rws(0)("CompressorGroup").ToString

        ' The frame is inset by 1/20 of the page on each side. Integer assignment rounds to even:
        ' a 850 x 1100 page gives X 42, Y 55, Width 765, Height 990, and lineheight 990/60 = 16.5,
        ' which rounds to 16.
        r.X = ev.PageBounds.Width / 20
        r.Y = ev.PageBounds.Height / 20
        r.Width = ev.PageBounds.Width * 18 / 20
        r.Height = ev.PageBounds.Height * 18 / 20
        lineheight = r.Height / 60

        ' Labels, indented labels and values of the left column.
        x(0) = r.X + r.Width * 2 / 100
        ' With the 765-wide frame at X 42, the three columns land at 57, 73 and 272 (271.5 rounds
        ' to even).
        x(1) = r.X + r.Width * 4 / 100
        x(2) = r.X + r.Width * 30 / 100

        With ev.Graphics
            .DrawRectangle(Pens.LightGray, r)

            'logo
            rect1.X = r.X + 1
            rect1.Y = r.Y + 1
            rect1.Width = r.Width / 2
            ' The logo takes the left half of the frame, and its height is that width scaled by
            ' 687/3175. Every later row position below the logo depends on rect1.Bottom.
            rect1.Height = r.Width * 687 / 3175 / 2
            ' The logo bitmap is read from the pic folder under ProgDir each time the page is
            ' printed.
            .DrawImage(Image.FromStream(IO.File.OpenRead(ProgDir & "\pic\TALRIFEN INNOVATION print.bmp")), rect1)

            'progetto
            Dim regx As Integer = r.X + 52 * r.Width / 100
            ' The customer, project and sales manager lines sit beside the logo, with labels at
            ' 52% and values at 75% of the frame width.
            Dim compx As Integer = r.X + 75 * r.Width / 100
            ypos = r.Y + lineheight
            .DrawString(GetLanguageTextPrint("CUSTOMER"), pfont12, Brushes.Black, regx, ypos)
            .DrawString(Project.Customer, pfont12, Brushes.Black, compx, ypos)
            ypos += lineheight
            .DrawString(GetLanguageTextPrint("PROJECT"), pfont12, Brushes.Black, regx, ypos)
            .DrawString(Project.Project, pfont12, Brushes.Black, compx, ypos)
            ypos += lineheight
            .DrawString(GetLanguageTextPrint("SALESMANAGER"), pfont12, Brushes.Black, regx, ypos)
            .DrawString(Project.SalesManager, pfont12, Brushes.Black, compx, ypos)

            'compressore e refrigerante
            ypos = rect1.Bottom + lineheight
            ' The title joins the compressor group from the catalogue row with the compressor name
            ' of the result row.
            .DrawString(GetLanguageTextPrint("COMPRESSOR") & "  " & group & " " & rw("CompressorName").ToString, pfont18, Brushes.Black, x(0), ypos)
            ypos += 2 * lineheight
            PrintPage1Line(ev.Graphics, GetLanguageTextPrint("REFRIGERANT"), "", rw("Refrigerant").ToString, x, ypos, pfont12)
            ' The diagram fills the right half from this height on.
            rect1.Y = ypos
            ' The heading takes two line heights, so the diagram top set just above lines up with
            ' the refrigerant line.
            ypos += 2 * lineheight

            'condizioni operative
            PrintPage1Line(ev.Graphics, GetLanguageTextPrint("OPERATINGCONDITIONS"), "", "", x, ypos, pfont12)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("EVAPORATINGTEMP"), PrintValue(Project.TE, 1, UnitTypes.T, siunits), x, ypos, pfontbase)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("CONDENSINGTEMP"), PrintValue(Project.TC, 1, UnitTypes.T, siunits), x, ypos, pfontbase)
            ypos += lineheight
            ' Standard operating conditions replace the suction and liquid lines with a single
            ' line, so the left column is shorter in that case.
            If Project.StandardOp Then
                PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("STANDARDCONDITION"), "", x, ypos, pfontbase)
                ypos += lineheight
            Else
                ' T1Mode 0 lists the absolute temperatures, 1 the superheats above TE.
                If Project.T1Mode = 0 Then
                    PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("EVAPORATOROUTLET"), PrintValue(Project.T1e, 1, UnitTypes.T, siunits), x, ypos, pfontbase)
                    ypos += lineheight
                    PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("SUCTIONTEMP"), PrintValue(Project.T1, 1, UnitTypes.T, siunits), x, ypos, pfontbase)
                Else
                    ' Superheat is derived here rather than stored. For example, TE 0 and T1e 20
                    ' print a superheat of 20 in dT units.
                    PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("SUPERHEAT") & ", " & GetLanguageTextPrint("ATEVAPORATOR"), PrintValue(Project.T1e - Project.TE, 1, UnitTypes.dT, siunits), x, ypos, pfontbase)
                    ypos += lineheight
                    PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("SUPERHEAT") & ", " & GetLanguageTextPrint("ATCOMPRESSOR"), PrintValue(Project.T1 - Project.TE, 1, UnitTypes.dT, siunits), x, ypos, pfontbase)
                End If
                ypos += lineheight
                ' T3Mode 0 lists the subcooling, 1 the liquid temperature.
                If Project.T3Mode = 0 Then
                    PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("LIQUIDSUBCOOLING"), PrintValue(Project.dT3, 1, UnitTypes.dT, siunits), x, ypos, pfontbase)
                Else
                    ' The liquid temperature is TC minus the subcooling. For example, TC 40 and
                    ' dT3 5 print 35.
                    PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("LIQUIDTEMPERATURE"), PrintValue(Project.TC - Project.dT3, 1, UnitTypes.T, siunits), x, ypos, pfontbase)
                End If
                ypos += lineheight
            End If
            ' PowerSupply is an index into PowerList.
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("POWERSUPPLY"), PowerList(Project.PowerSupply), x, ypos, pfontbase)
            ypos += 2 * lineheight

            'valori all'evaporatore, al compressore e in condizioni standard
            PrintPage1Line(ev.Graphics, GetLanguageTextPrint("ATEVAPORATOR"), "", "", x, ypos, pfont12)
            ypos += lineheight
            ' Capacity uses unit type W with no decimals. Power, like the condensing capacities
            ' below, is divided by 1000 and printed as type Q with two decimals.
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("COOLINGCAPACITY"), PrintValue(ToDouble(rw("QE")), 0, UnitTypes.W, siunits), x, ypos, pfontbase)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("POWERCONSUMPTION"), PrintValue(ToDouble(rw("P")) / 1000, 2, UnitTypes.Q, siunits), x, ypos, pfontbase)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("COP"), PrintValue(ToDouble(rw("COP")), 2, UnitTypes.none, siunits), x, ypos, pfontbase)
            ypos += lineheight
            ' The mass flow column G is multiplied by 3600 before it is formatted as unit type G.
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("MASSFLOW"), PrintValue(ToDouble(rw("G")) * 3600, 2, UnitTypes.G, siunits), x, ypos, pfontbase)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("ABSORBEDCURRENT"), PrintValue(ToDouble(rw("I")), 2, UnitTypes.I, siunits), x, ypos, pfontbase)
            ypos += 2 * lineheight

            ' The compressor block reads QE_k and QC. The standard block below reads the _st
            ' columns of the same row.
            PrintPage1Line(ev.Graphics, GetLanguageTextPrint("ATCOMPRESSOR"), "", "", x, ypos, pfont12)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("COOLINGCAPACITY"), PrintValue(ToDouble(rw("QE_k")), 0, UnitTypes.W, siunits), x, ypos, pfontbase)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("CONDENSINGCAP"), PrintValue(ToDouble(rw("QC")) / 1000, 2, UnitTypes.Q, siunits), x, ypos, pfontbase)
            ypos += 2 * lineheight

            PrintPage1Line(ev.Graphics, GetLanguageTextPrint("STANDARDCONDITION"), "", "", x, ypos, pfont12)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("COOLINGCAPACITY"), PrintValue(ToDouble(rw("QE_st")), 0, UnitTypes.W, siunits), x, ypos, pfontbase)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("POWERCONSUMPTION"), PrintValue(ToDouble(rw("P_st")) / 1000, 2, UnitTypes.Q, siunits), x, ypos, pfontbase)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("CONDENSINGCAP"), PrintValue(ToDouble(rw("QC_st")) / 1000, 2, UnitTypes.Q, siunits), x, ypos, pfontbase)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("COP"), PrintValue(ToDouble(rw("COP_st")), 2, UnitTypes.none, siunits), x, ypos, pfontbase)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("MASSFLOW"), PrintValue(ToDouble(rw("G_st")) * 3600, 2, UnitTypes.G, siunits), x, ypos, pfontbase)
            ypos += lineheight
            PrintPage1Line(ev.Graphics, "", GetLanguageTextPrint("ABSORBEDCURRENT"), PrintValue(ToDouble(rw("I_st")), 2, UnitTypes.I, siunits), x, ypos, pfontbase)

            'limiti operativi, come li stampa LargeOperatingLimits_frm
            Dim points() As DataRow = OperatingLimits.locitems.Select("compr = '" & rw("CompressorName").ToString.Replace("'", "''") & "' AND ref = '" & rw("Refrigerant").ToString.Replace("'", "''") & "'", "id ASC")
            If points.Length = 0 Then
                Exit Sub
            End If
            ' Special limits are keyed by compressor group rather than compressor name, so every
            ' compressor of a group shares them. An empty result only leaves out the special
            ' curves and their legends.
            Dim pointssp() As DataRow = OperatingLimitsSpecial.locitems.Select("CompressorGroup = '" & group.Replace("'", "''") & "' AND Refrigerant = '" & rw("Refrigerant").ToString.Replace("'", "''") & "'", "id ASC")

            ' The diagram box spans 48% of the frame width from its middle, and its height follows
            ' the width by 549/600. A 765-wide frame gives 367 x 336.
            rect1.X = r.X + 50 * r.Width / 100
            rect1.Width = 48 * r.Width / 100
            rect1.Height = rect1.Width * 549 / 600
            TalrifenTools.PaintOperatingLimits(ev.Graphics, rect1, points, rw("Refrigerant").ToString, Project.TE, Project.TC, pointssp, rect1.Location, False)

            'legende
            rect1.Y = rect1.Y + rect1.Height + r.Height / 100
            rect1.Height = rect1.Width * 152 / 600
            ' Each legend row is inset 2% and 96% wide, with a height of 10% of the legend area. Y
            ' advances by the height the painter returns plus half a row.
            rec2.X = rect1.X + 2 * rect1.Width / 100
            rec2.Width = 96 * rect1.Width / 100
            rec2.Height = 10 * rect1.Height / 100
            rec2.Y = rect1.Y
            ' A legend is drawn each time areacode changes between id-ordered rows, so an area
            ' whose rows are not contiguous gets a second legend. Its text key is genlim_areacode
            ' in the print-out language.
            Dim areacode As String = ""
            For Each row As DataRow In points
                If CStr(row("areacode")) <> areacode Then
                    areacode = CStr(row("areacode"))
                    text = CStr(row("genlim")) & "_" & areacode
                    rec2.Y += CInt(TalrifenTools.PaintOperatingLimitLegend(ev.Graphics, rec2, areacode, GetLanguageTextPrint(text))) + rec2.Height / 2
                End If
            Next
            ' Only a change of LineId starts a special legend. Rows with LineId 0 that come before
            ' any other id draw none.
            Dim linekey As Integer = 0
            For Each rowsp As DataRow In pointssp
                If CInt(rowsp("LineId")) <> linekey Then
                    linekey = CInt(rowsp("LineId"))
                    ' The prefix is fixed text and only the fan suffix is translated. For example,
                    ' LoadPct 50 with fan gives "Min To 50%" followed by the WITHFAN text.
                    text = "Min To " & CStr(rowsp("LoadPct")) & "%"
                    If CBool(rowsp("fan")) Then
                        text &= " " & GetLanguageTextPrint("WITHFAN")
                    End If
                    rec2.Y += CInt(TalrifenTools.PaintOperatingLimitLegendSpecial(ev.Graphics, rec2, linekey, text)) + rec2.Height / 2
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' One line of page 1: a heading, or an indented label with its value.
    ''' </summary>
    Private Sub PrintPage1Line(ByVal graph As Graphics, ByVal heading As String, ByVal label As String, ByVal value As String, ByVal x As Integer(), ByVal y As Integer, ByVal fnt As Font)
        ' The three texts are passed in the same order as the x positions, so an empty heading,
        ' label or value gives no text in that column.
        PrintOneLine(graph, New String() {heading, label, value}, x, y, fnt)
    End Sub

    ''' <summary>
    ''' A value in print-out units followed by its unit.
    ''' </summary>
    Private Function PrintValue(ByVal value As Double, ByVal nodec As Integer, ByVal type As UnitTypes, ByVal siunits As Boolean) As String
        ' FormatNumber rounds to nodec decimals for the unit type and unit system, and UnitText
        ' supplies the unit that follows after a space.
        Return FormatNumber(value, nodec, type, siunits) & " " & UnitText(type, siunits)
    End Function

#End Region

End Class
