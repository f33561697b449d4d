Imports System.Drawing

''' <summary>
''' Draws the compressor operating envelope and its legends, and tests temperature pairs against it.
''' Temperature tables are indexed by refrigerant position; brushes and pens are indexed by area
''' letter or line id.
''' </summary>
Public Class TalrifenTools_cls
    ' a set of different colors used to draw seasons in control PointsToRunGUIControl
    ' they are oppacuos
    Private opbrsh() As Brush = {Brushes.White, Brushes.Yellow, Brushes.LightCyan, Brushes.Aqua, Brushes.Salmon, Brushes.Gray, Brushes.Purple, Brushes.Green, Brushes.Khaki, Brushes.Lime, Brushes.Olive, Brushes.PeachPuff}
    ' a set of different colors used to draw special points (ex Toff/Tac compromise) in control PointsToRunGUIControl
    ' they are transparent
    Private opbrshsp() As Brush = {Brushes.Red, Brushes.Brown, Brushes.Pink, Brushes.DarkGreen}
    ' some pens to draw lines for special points in control PointsToRunGUIControl
    Private pen1 As New Pen(Color.Red, 2)
    Private pen2 As New Pen(Color.Brown, 2)
    Private pen3 As New Pen(Color.Pink, 2)
    Private pen4 As New Pen(Color.DarkGreen, 2)
    ''' <summary>
    ''' Index is LineId - 1. Styles in oppensp_style match these pens by position.
    ''' </summary>
    Private oppensp() As Pen = {pen1, pen2, pen3, pen4}
    Private oppensp_style() As Drawing2D.DashStyle = {Drawing2D.DashStyle.Solid, Drawing2D.DashStyle.Dash, Drawing2D.DashStyle.Dot, Drawing2D.DashStyle.DashDotDot}
    ' a set of areas in the excel interface   
    Private areas() As String = {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L"}
    ''' <summary>
    ''' The limit tables below are parallel to this order, and the Select Case in
    ''' PaintOperatingLimits and DrawPoint uses the same indices. Example: R134A is index 1, with TE
    ''' -30 to 25 and TC 15 to 85.
    ''' </summary>
    Private reft() As String = {"R22", "R134A", "R404A", "R507", "R407C"}
    ' some ranges for main graphics   
    Private TEmax_T() As Double = {15, 25, 15, 15, 15}
    Private TEmin_T() As Double = {-50, -30, -50, -50, -30}
    Private TCmax_T() As Double = {65, 85, 60, 60, 65}
    Private TCmin_T() As Double = {15, 15, 15, 15, 15}



    ' This procedure prepares measures in graphics control to draw operating limits in control PointsToRunGUIControl
    ' all called from PointsToRunGUIControl.paint()
    ' Parameters
    ' Grphcs - System.Drawing.Graphics: the grphics alocated to draw here
    ' rec - system.draing.rectangle: the rectangle used to draw   
    ' points - DataRow(): ordered seasons points
    ' Ref - string: the refrigerant used to draw   
    ' TE - double: temperature evaporation chosen    
    ' TC - double: temperature condensation chosen
    ' sppoints - datarow(): special points(Toff/Tac)  
    ' offset - system.drawing.point: offset caused by title
    Public Sub PaintOperatingLimits(ByVal Grphcs As System.Drawing.Graphics, ByVal rect As System.Drawing.Rectangle, ByVal points As DataRow(), ByVal Ref As String, ByVal TE As Double, ByVal TC As Double, ByVal sppoints As DataRow(), ByVal offset As Point, Optional ByVal clear As Boolean = True)
        ' pen to draw axes
        Dim xypen As New System.Drawing.Pen(Color.Black, 1)
        ' pen to draw the area TC/TE
        Dim TCTEpen As New System.Drawing.Pen(Color.Red, 2)
        ' pen to draw limits pens
        Dim TClpen As New System.Drawing.Pen(Color.Blue, 2)
        ' pen to draw lines of temperatures
        Dim xylinepen As New System.Drawing.Pen(Color.LightGray, 1)
        ' pen to draw the comp point pens
        Dim TCcomppen As New System.Drawing.Pen(Color.Orange, 2)
        ' fonts used in points
        Dim pointstrfont As System.Drawing.Font
        Dim pointstrsize As Integer
        ' just to draw
        Dim pointsbrushcomp As New System.Drawing.SolidBrush(Color.Orange)
        Dim brush2 As SolidBrush

        ' a set of variables to draw the area TC/TE
        Dim areatable As New DataTable
        Dim areacode As String
        Dim newpoints() As System.Drawing.PointF
        Dim i As Integer

        ' just to draw limits labels
        pointstrsize = 6 * rect.Width / 301
        ' Size scales with width, giving 6 points at width 301, rounded to an Integer. Widths
        ' below 26 round it to 0, which the Font constructor rejects.
        pointstrfont = New Font(FontFamily.GenericSansSerif, pointstrsize)
        ' just to draw
        brush2 = New SolidBrush(Color.Black)

        Dim labelfont As New Font(FontFamily.GenericSansSerif, 2 * pointstrsize / 3)
        ' font for area labels
        Dim areaLblFont As Font = New Font(FontFamily.GenericSansSerif, 2 * pointstrsize, FontStyle.Bold)
        'clear the destiny
        If clear Then
            Grphcs.Clear(Color.White)
        End If
        '...........values to get drawing limits ..........
        ' left limit to the minimum discharge temperature   
        Dim xmin As Integer = rect.Width * 2 / 1000 + offset.X
        Dim ymax As Integer = rect.Height * 2 / 1000 + offset.Y
        ' left limit to the minimum discharge temperature   
        Dim xmin2 As Integer = rect.Width * 8 / 100 + offset.X
        ' rigth limit to the last axis temperature    
        Dim xmax2 As Integer = rect.Width * 95 / 100 + offset.X
        ' lower limit to the minimum evaporation temperature   
        Dim ymin2 As Integer = rect.Height * 5 / 100 + offset.Y
        ' upper limit to the last axis temperature coorrespoding to the maximum evaporatin temperature
        Dim ymax2 As Integer = rect.Height * 90 / 100 + offset.Y

        Dim TElim_max, TElim_min, TClim_max, TClim_min As Double

        Dim maxx_nunit As Integer ' number of units (5 in axis temperature) for x axis   
        Dim maxy_nunit As Integer ' number of units (5 in axis temperature) for y axis   

        Dim x, y, x1, y1, x2, y2 As Integer


        ' Ref must be one of these five names, in any case. Any other name leaves all limits at 0,
        ' and the unit divisions below are then by zero.
        Select Case Ref.ToUpper
            Case "R22"
                TElim_max = TEmax_T(0)
                TElim_min = TEmin_T(0)
                TClim_max = TCmax_T(0)
                TClim_min = TCmin_T(0)
            Case "R134A"
                TElim_max = TEmax_T(1)
                TElim_min = TEmin_T(1)
                TClim_max = TCmax_T(1)
                TClim_min = TCmin_T(1)
            Case "R404A"
                TElim_max = TEmax_T(2)
                TElim_min = TEmin_T(2)
                TClim_max = TCmax_T(2)
                TClim_min = TCmin_T(2)
            Case "R507"
                TElim_max = TEmax_T(3)
                TElim_min = TEmin_T(3)
                TClim_max = TCmax_T(3)
                TClim_min = TCmin_T(3)
            Case "R407C"
                TElim_max = TEmax_T(4)
                TElim_min = TEmin_T(4)
                TClim_max = TCmax_T(4)
                TClim_min = TCmin_T(4)
        End Select

        ' number of units (5C in axis temperature) for x axis   
        maxx_nunit = (TElim_max - TElim_min) / 5
        ' number of units (5C in axis temperature) for y axis   
        maxy_nunit = (TClim_max - TClim_min) / 5
        ' units of pix in the selected rectangle and temperatures
        Dim xunit As Double = (xmax2 - xmin2) / (TElim_max - TElim_min)
        ' The plot spans 8% to 95% of the width and 5% to 90% of the height. Example for a
        ' 1000x500 rectangle with R22: xunit = (950 - 80) / 65 = 13.38 px per °C and yunit = (450
        ' - 25) / 50 = 8.5 px per °C.
        Dim yunit As Double = (ymax2 - ymin2) / (TClim_max - TClim_min)

        ' ------------------- get number of areas for the refrigerant used -----------------------
        Dim maxarea As Integer = 0
        ' compute max area
        For Each row As DataRow In points
            If CInt(row("area_id")) > maxarea Then
                maxarea = row("area_id")
            End If
        Next

        ' --------------------- dont draw area if area is 0 -------------------
        If maxarea = 0 Then
            ' With no positive area_id nothing is drawn, not even the axes or the point, although
            ' the surface may already have been cleared. This exit also guarantees points is
            ' non-empty for CopyToDataTable below, which rejects an empty source.
            Exit Sub
        End If

        ' set area table for this refrigerant
        areatable = points.CopyToDataTable.Clone
        Dim incr As Integer = 0

        ' ------------- PASS1 draw areas in backgroung    
        ' for eacha area ....
        With Grphcs
            ' Fills are painted before the axes, grid and outlines, so those stay visible over the
            ' colours.
            For ar As Integer = 1 To maxarea
                areatable.Rows.Clear()
                areacode = "A"
                ' get rows for this area   
                For Each row As DataRow In points
                    If CInt(row("area_id")) = ar Then
                        areatable.Rows.Add(row.ItemArray)
                        ' The colour comes from the area's first row; later rows of the same area
                        ' do not change it.
                        areacode = areatable.Rows(0).Item("areacode").ToString
                    End If
                Next
                ' now compute the color in this area   
                Dim clrindx As Integer = 0
                ' Maps the area letter to a brush in opbrsh. A code not among A to L keeps index
                ' 0, which is white.
                For e As Integer = 0 To areas.Length - 1
                    If areas(e) = areacode Then
                        clrindx = e
                    End If
                Next

                ' compute area
                ' The outline runs up the TEmin edge in row order, then back down the TEmax edge,
                ' so it closes without crossing itself. Rows must be in TC order; n rows give 2n
                ' vertices.
                ReDim newpoints(2 * areatable.Rows.Count - 1)
                incr = -1
                For arearow As Integer = 0 To areatable.Rows.Count - 1
                    incr += 1
                    ' X grows with TE from xmin2. Y is flipped so that TClim_min sits on ymax2.
                    ' Example for R22: TE -50, TC 15 maps to (xmin2, ymax2).
                    newpoints(incr).X = xmin2 + (CDbl(areatable.Rows(arearow).Item("TEmin")) - TElim_min) * xunit
                    newpoints(incr).Y = ymax2 - (CDbl(areatable.Rows(arearow).Item("TC")) - TClim_min) * yunit
                Next
                For arearow As Integer = areatable.Rows.Count - 1 To 0 Step -1
                    incr += 1
                    newpoints(incr).X = xmin2 + (CDbl(areatable.Rows(arearow).Item("TEmax")) - TElim_min) * xunit
                    newpoints(incr).Y = ymax2 - (CDbl(areatable.Rows(arearow).Item("TC")) - TClim_min) * yunit
                Next
                ' graphics
                .FillPolygon(opbrsh(clrindx), newpoints)

            Next
        End With

        ' ............... DRAW AXES  ...................
        Dim xTCeval As Integer = xmin2 - xunit * TElim_min
        ' Pixel row of TC = 0, equal to ymax2 + TClim_min * yunit. Every table entry has TClim_min
        ' above 0, so this row lies below the plot and is clamped to ymax2; the TE axis then sits
        ' on the bottom edge.
        Dim yTEeval As Integer = ymin2 + yunit * TClim_max
        ' lower limit to TE axis increment
        If yTEeval > ymax2 Then
            yTEeval = ymax2
        End If
        With Grphcs
            ' ............... DRAW X AXE  .................... 
            .DrawLine(xypen, xmin2, yTEeval, xmax2, yTEeval)
            ' ............... DRAW Y AXE   ....................
            .DrawLine(xypen, xmin2, ymin2, xmin2, ymax2)

            ' ............... DRAW X AXE SCALE ..................
            '    'are marks to draw in WxH   
            For i = 0 To maxx_nunit
                ' Ticks are every 5 °C. Example for R22: (15 - -50) / 5 = 13, so 14 ticks labelled
                ' -50 to 15. Each tick is one yunit high, centred on the axis.
                x = xmin2 + (i * 5) * xunit
                Dim y0 As Integer = yTEeval + yunit / 2       ' two pixels high
                y2 = yTEeval - yunit / 2       ' two pixels high

                .DrawLine(xypen, x, y0, x, y2)
                ' No grid line at i = 0, where it would overlap the Y axis.
                If Not i = 0 Then
                    .DrawLine(xylinepen, x, y2, x, ymin2)
                End If

                ' it draws a string with the temperature in pos x,y    
                x = x - xunit
                y2 += 1.5 * yunit
                .DrawString((TElim_min + i * 5).ToString, pointstrfont, brush2, x, y2)

            Next

            ' ............... DRAW Y AXE SCALE ..................
            For i = 0 To maxy_nunit - 1

                ' Labels count down from TClim_max. The loop stops one step short, so TClim_min
                ' gets neither a tick nor a label. Example for R22: 65, 60, ... 20.
                Dim x0 As Integer = xmin2 - xunit / 2
                x2 = xmin2 + xunit / 2
                y = ymin2 + ((i * 5) * yunit)
                .DrawLine(xypen, x0, y, x2, y)

                .DrawLine(xylinepen, x2, y, xmax2, y)

                x2 = xmin2 - 3 * xunit
                y = y - yunit

                .DrawString((TClim_max - i * 5).ToString, pointstrfont, brush2, x2, y)

            Next


            ' draw te and to in axis   
            x = xmax2
            y = yTEeval - yunit
            .DrawString("To", pointstrfont, brush2, x, y)

            x = xmin2 - 2 * xunit
            y = ymin2 - 2.5 * yunit
            ' The Tc label sits near the top-left corner, 0.2% of the width and height in from
            ' offset.
            .DrawString("Tc", pointstrfont, brush2, xmin, ymax)

            ' lock and release graphics
        End With

        ' ------------------- get number of areas for the refrigerant used -----------------------
        maxarea = 0
        ' compute max area
        For Each row As DataRow In points
            If CInt(row("area_id")) > maxarea Then
                maxarea = row("area_id")
            End If
        Next

        ' --------------------- dont draw area if area is 0 -------------------
        If maxarea = 0 Then
            Exit Sub
        End If

        ' set area table for this refrigerant
        areatable = points.CopyToDataTable.Clone
        incr = 0

        ' ------------- PASS2 draw areas and colors     
        ' for each area .... draw lines   
        With Grphcs
            For ar As Integer = 1 To maxarea
                areatable.Rows.Clear()
                For Each row As DataRow In points
                    If CInt(row("area_id")) = ar Then
                        areatable.Rows.Add(row.ItemArray)
                    End If
                Next

                ' compute area
                ReDim newpoints(2 * areatable.Rows.Count - 1)
                incr = -1
                For arearow As Integer = 0 To areatable.Rows.Count - 1
                    incr += 1
                    newpoints(incr).X = xmin2 + (CDbl(areatable.Rows(arearow).Item("TEmin")) - TElim_min) * xunit
                    newpoints(incr).Y = ymax2 - (CDbl(areatable.Rows(arearow).Item("TC")) - TClim_min) * yunit
                Next
                For arearow As Integer = areatable.Rows.Count - 1 To 0 Step -1
                    incr += 1
                    newpoints(incr).X = xmin2 + (CDbl(areatable.Rows(arearow).Item("TEmax")) - TElim_min) * xunit
                    newpoints(incr).Y = ymax2 - (CDbl(areatable.Rows(arearow).Item("TC")) - TClim_min) * yunit
                Next
                .DrawPolygon(TCTEpen, newpoints)

                ' ------------- draw area points   
                Dim oldTC As Double
                Dim punto As Integer
                Dim TCAverage As Integer
                Dim TEAverage As Integer

                ' Only areas with at least two rows get a label, since a band needs two rows.
                If areatable.Rows.Count > 1 Then
                    oldTC = 0
                    punto = 0
                    For i = 0 To areatable.Rows.Count - 2
                        'get area of bottom triangle
                        ' x0,xmin points(i).X
                        Dim TCx0 As Double = areatable.Rows(i).Item("TC")
                        Dim TElxmin As Double = areatable.Rows(i).Item("Temin")
                        Dim TElxmax As Double = areatable.Rows(i).Item("Temax")
                        ' x1,xmax points(i+1).X
                        Dim TCx1 As Double = areatable.Rows(i + 1).Item("TC")
                        Dim TElx1min As Double = areatable.Rows(i + 1).Item("Temin")
                        Dim TElx1max As Double = areatable.Rows(i + 1).Item("Temax")
                        ' Value is the TC step times the sum of the two row widths, which is twice
                        ' the trapezoid area of the band between rows i and i+1, so the label goes
                        ' in the largest band. Example: TC 20 to 40 with widths 30 and 20 gives 20
                        ' * 50 = 1000. oldTC starts at 0, so if no band has a positive value,
                        ' punto stays 0.
                        If (TCx1 - TCx0) * ((TElxmax - TElxmin) + (TElx1max - TElx1min)) > oldTC Then
                            punto = i
                            oldTC = (TCx1 - TCx0) * ((TElxmax - TElxmin) + (TElx1max - TElx1min))
                        End If
                    Next

                    ' Both averages are rounded to whole °C before conversion to pixels: the TC
                    ' midpoint of the band and the mean of its four corner TEs.
                    TCAverage = (CDbl(areatable.Rows(punto).Item("TC")) + CDbl(areatable.Rows(punto + 1).Item("TC"))) / 2
                    TEAverage = (CDbl(areatable.Rows(punto).Item("TEmin")) + CDbl(areatable.Rows(punto).Item("TEmax")) + CDbl(areatable.Rows(punto + 1).Item("TEmin")) + CDbl(areatable.Rows(punto + 1).Item("TEmax"))) / 4


                    TCAverage = ymax2 - (TCAverage - TClim_min) * yunit
                    TEAverage = xmin2 + (TEAverage - TElim_min) * xunit

                    ' Shifts by half the text size so the label is centred on the point.
                    TEAverage -= .MeasureString(areatable.Rows(0).Item("areacode").ToString.ToUpper, areaLblFont).Width / 2
                    TCAverage -= .MeasureString(areatable.Rows(0).Item("areacode").ToString.ToUpper, areaLblFont).Height / 2
                    ' draw area number in average midwaypoint   
                    .DrawString(areatable.Rows(0).Item("areacode").ToString.ToUpper, areaLblFont, Brushes.Black, TEAverage, TCAverage)
                End If


            Next
        End With


        ' ------------- PASS3 draw points   
        'draw actual point also in Grphcs       
        With Grphcs
            ' The cross spans ±1 °C around (TE, TC). It is drawn even when the point is outside
            ' all areas.
            x1 = xmin2 + (TE - 1 - TElim_min) * xunit
            y1 = ymax2 - (TC - 1 - TClim_min) * yunit
            x2 = xmin2 + (TE + 1 - TElim_min) * xunit
            y2 = ymax2 - (TC + 1 - TClim_min) * yunit

            .DrawLine(TClpen, x1, y1, x2, y2)
            .DrawLine(TClpen, x1, y2, x2, y1)
        End With

        ' ------------- PASS4 draw special points if any
        ' now we need a couple of spoints
        If sppoints Is Nothing Then
            ' Without special points the method ends after the cross.
            Exit Sub
        End If

        If sppoints.Length = 0 Then
            Exit Sub
        End If

        ' write special point line ids
        ' get max Id
        Dim idmax As Integer = 0
        ' LineId must be 1 to 4, because it indexes oppensp and oppensp_style, which hold four
        ' entries each.
        For i = 0 To sppoints.Length - 1
            If CInt(sppoints(i).Item("LineId")) > idmax Then
                idmax = sppoints(i).Item("LineId")
            End If
        Next

        'for each id
        For id As Integer = 1 To idmax
            ' draw minimum line
            For p = 0 To sppoints.Length - 2
                ' Only neighbouring rows with the same LineId are joined, so each line's points
                ' must be contiguous and in drawing order. The TEmin column supplies the TE of a
                ' special point.
                If CInt(sppoints(p).Item("LineId")) = id And CInt(sppoints(p + 1).Item("LineId")) = id Then

                    Dim TE0 As Double = sppoints(p).Item("TEmin")
                    Dim TE1 As Double = sppoints(p + 1).Item("TEmin")
                    Dim TC0 As Double = sppoints(p).Item("TC")
                    Dim TC1 As Double = sppoints(p + 1).Item("TC")

                    ' Tests every area from 1 to maxarea, so a line may run from one area into
                    ' another.
                    Dim inside1 As Boolean = InsideArea(maxarea, points, TE0, TC0)
                    Dim inside2 As Boolean = InsideArea(maxarea, points, TE1, TC1)

                    ' we need to know wether the amthis linos inside areaatable   
                    If Not inside1 And Not inside2 Then
                        ' A segment with both ends outside every area is skipped, even if its
                        ' middle crosses one.
                        Continue For
                    End If

                    ' so at least part of this line is insie area   
                    ' we need to find points that can be shorten the line
                    Dim xo As Integer = xmin2 + (TE0 - TElim_min) * xunit
                    Dim yo As Integer = ymax2 - (TC0 - TClim_min) * yunit
                    Dim xf As Integer = xmin2 + (TE1 - TElim_min) * xunit
                    Dim yf As Integer = ymax2 - (TC1 - TClim_min) * yunit

                    If inside1 And inside2 Then
                        ' line is completly inside
                        ' draw line
                        oppensp(id - 1).DashStyle = oppensp_style(id - 1)
                        Grphcs.DrawLine(oppensp(id - 1), xo, yo, xf, yf)
                        Continue For

                    ElseIf inside1 Then
                        'start point inside area and end point not
                        ' find the latest point inside area

                        Dim check As Boolean
                        Dim minte, minco As Double

                        ' The segment is sampled at nine interior points, at tenths of its length,
                        ' walking back from the end. It is cut at the last sample found inside, so
                        ' clipping is accurate only to a tenth of the segment. If no sample is
                        ' inside, nothing is drawn.
                        For i2 = 9 To 1 Step -1
                            minte = TE0 + (TE1 - TE0) / 10 * i2
                            minco = TC0 + (TC1 - TC0) / 10 * i2
                            check = InsideArea(maxarea, points, minte, minco)
                            If check Then
                                Exit For
                            End If
                        Next
                        ' check if a check point was obtained
                        If check Then
                            Dim ixf As Integer = xmin2 + (minte - TElim_min) * xunit
                            Dim iyf As Integer = ymax2 - (minco - TClim_min) * yunit
                            oppensp(id - 1).DashStyle = oppensp_style(id - 1)
                            Grphcs.DrawLine(oppensp(id - 1), xo, yo, ixf, iyf)
                        End If

                    Else
                        ' check for first point inside area to x= xo
                        Dim check As Boolean
                        Dim minte, minco As Double

                        ' Same sampling, walking forward from the start. The drawn part starts at
                        ' the first inside sample and runs to the end point.
                        For i2 = 1 To 9
                            minte = TE0 + (TE1 - TE0) / 10 * i2
                            minco = TC0 + (TC1 - TC0) / 10 * i2
                            check = InsideArea(maxarea, points, minte, minco)
                            If check Then
                                Exit For
                            End If
                        Next
                        ' check if a check point was obtained
                        If check Then
                            Dim ixf As Integer = xmin2 + (minte - TElim_min) * xunit
                            Dim iyf As Integer = ymax2 - (minco - TClim_min) * yunit
                            oppensp(id - 1).DashStyle = oppensp_style(id - 1)
                            Grphcs.DrawLine(oppensp(id - 1), ixf, iyf, xf, yf)
                        End If
                    End If
                End If
            Next ' end for this line type

        Next

    End Sub

    ' This procedure prepares measures in graphics control to draw minimal legends in control PointsToRunGUIControl
    ' it draws legend for each season   
    ' used in showRun.   
    'Parameters
    ' Grphcs - system.drawing.graphics for operating graphics control on which it will be written
    ' rect - system.drawing.rectangle to use writing legend
    '  areacode - string: the season area to describe in case of more one season
    '  description - string : text cause displayed here will be translated
    Public Function PaintOperatingLimitLegend(ByVal Grphcs As System.Drawing.Graphics, ByVal rect As System.Drawing.Rectangle, ByVal areacode As String, ByVal description As String)
        ' labels fonts
        Dim pointstrsize As Integer = 70 * rect.Height / 100
        ' Size is 70% of the rectangle height, in points, rounded. A zero height gives size 0,
        ' which Font rejects.
        Dim pointstrfont = New Font(FontFamily.GenericSansSerif, pointstrsize)
        ' brush to draw rectangle
        Dim brush1 As Brush
        ' brush to draw font
        Dim brush2 As New SolidBrush(Color.Black)
        Dim i As Integer


        Dim pen1 = New Pen(Color.Black, 1)

        ' get the colors for this area   
        Dim rect2, rect3 As Rectangle
        Dim alto As Integer

        ' lock and release graphics
        With Grphcs
            rect2.X = rect.X
            rect2.Y = rect.Y
            rect2.Height = rect.Height
            rect2.Width = rect.Height
            brush1 = opbrsh(0)
            ' opbrsh and areas both hold twelve entries. An unmatched code keeps the white brush.
            For i = 0 To opbrsh.Length - 1
                If areas(i) = areacode Then
                    brush1 = opbrsh(i)
                    Exit For
                End If
            Next

            .FillRectangle(brush1, rect2)
            .DrawRectangle(pen1, rect2)

            ' The swatch is a square with side rect.Height, and the text starts 1.5 swatch widths
            ' to its right.
            rect3.X = rect2.X + 1.5 * rect2.Width
            rect3.Y = rect2.Y
            rect3.Width = rect.Width - 1.5 * rect2.Width
            ' Height is measured with wrapping at rect3's width. That height is returned so
            ' callers can stack entries.
            rect3.Height = Grphcs.MeasureString(description, pointstrfont, rect3.Width).Height

            alto = rect3.Height
            .DrawString(description, pointstrfont, brush2, rect3)

        End With ' release graphics
        pointstrfont.Dispose() : brush2.Dispose() : pen1.Dispose()
        Return alto
    End Function

    ' This procedure prepares measures in graphics control to draw special point legends in control PointsToRunGUIControl; specially Qc=cts/(TE,TC=cts)
    ' Parameters
    '
    ' Grphcs - system.drawing.graphics: the grphcs object
    ' rec - system.drawing.rectangle: the rectangle used to draw   
    ' LineId - integer : the id of line as each one have different aspect
    ' txt - string : text cause displayed here will be translated

    Public Function PaintOperatingLimitLegendSpecial(ByVal Grphcs As System.Drawing.Graphics, ByVal rect As System.Drawing.Rectangle, ByVal LineId As Integer, ByVal txt As String)
        ' labels fonts
        Dim pointstrsize As Integer = 70 * rect.Height / 100
        Dim pointstrfont As New Font(FontFamily.GenericSansSerif, pointstrsize)
        Dim rect3 As Rectangle
        Dim alto As Integer
        Dim x1, y1, x2 As Integer


        ' lock and release graphics
        With Grphcs ' lock graphics
            x1 = rect.X
            y1 = rect.Y + rect.Height / 2
            x2 = rect.X + rect.Height
            ' LineId must be 1 to 4. Setting DashStyle here also changes how PaintOperatingLimits
            ' draws that line afterwards.
            oppensp(LineId - 1).DashStyle = oppensp_style(LineId - 1)
            .DrawLine(oppensp(LineId - 1), x1, y1, x2, y1)

            rect3.X = rect.X + 1.5 * rect.Height
            rect3.Y = rect.Y
            rect3.Width = rect.Width - 1.5 * rect.Height
            ' The text is drawn wrapped to rect3's width, and that height is returned.
            rect3.Height = Grphcs.MeasureString(txt, pointstrfont, rect3.Width).Height
            .DrawString(txt, pointstrfont, Brushes.Black, rect3)

            alto = rect3.Height
            ' lock and release graphics
        End With ' release graphics
        pointstrfont.Dispose()
        Return alto

    End Function

    ' This procedure draw the special point (Toff/Tac) in drawOperatingControl control called by showrung so not used in PointsToRun
    'Parameters
    ' Grphs - system.drawing.graphics to use
    ' rect - system.drawing.rectangle to use
    ' Ref - string : the refrigerant used   
    ' TE - double : temperature evaporation in point   
    ' TC - double : temperature condensation in point
    Public Sub DrawPoint(ByVal Grphs As System.Drawing.Graphics, ByVal rect As System.Drawing.Rectangle, ByVal Ref As String, ByVal TE As Double, ByVal TC As Double)
        Dim xunit, yunit As Double
        '...........values to get drawing limits ..........

        ' Elevation limit
        Dim TElim_max, TElim_min, TClim_max, TClim_min As Double

        ' left limit to the minimum discharge temperature   
        Dim xmin2 As Integer
        ' rigth limit to the last axis temperature    
        Dim xmax2 As Integer
        ' lower limit to the minimum evaporation temperature   
        Dim ymin2 As Integer
        ' upper limit to the last axis temperature coorrespoding to the maximum evaporatin temperature
        Dim ymax2 As Integer

        Dim xc, yc, xd, yd As Integer


        Select Case Ref.ToUpper
            Case "R22"
                TElim_max = TEmax_T(0)
                TElim_min = TEmin_T(0)
                TClim_max = TCmax_T(0)
                TClim_min = TCmin_T(0)
            Case "R134A"
                TElim_max = TEmax_T(1)
                TElim_min = TEmin_T(1)
                TClim_max = TCmax_T(1)
                TClim_min = TCmin_T(1)
            Case "R404A"
                TElim_max = TEmax_T(2)
                TElim_min = TEmin_T(2)
                TClim_max = TCmax_T(2)
                TClim_min = TCmin_T(2)
            Case "R507"
                TElim_max = TEmax_T(3)
                TElim_min = TEmin_T(3)
                TClim_max = TCmax_T(3)
                TClim_min = TCmin_T(3)
            Case "R407C"
                TElim_max = TEmax_T(4)
                TElim_min = TEmin_T(4)
                TClim_max = TCmax_T(4)
                TClim_min = TCmin_T(4)
        End Select

        ' No offset is added here, unlike PaintOperatingLimits, so this point lines up with that
        ' plot only when its offset is (0, 0). An unknown Ref again leaves the limits at 0.
        xmin2 = rect.Width * 8 / 100
        xmax2 = rect.Width * 95 / 100
        ymin2 = rect.Height * 5 / 100
        ymax2 = rect.Height * 90 / 100
        ' units of pix in the selected rectangle and temperatures
        xunit = (xmax2 - xmin2) / (TElim_max - TElim_min)
        yunit = (ymax2 - ymin2) / (TClim_max - TClim_min)

        ' draw actual point also in Grphcs
        xc = xmin2 + (TE - 1 - TElim_min) * xunit
        ' The bounding box starts at (TE - 1, TC + 1) and measures 2 °C by 2 °C, so the dot is
        ' centred on (TE, TC) with a 1 °C radius.
        yc = ymax2 - (TC + 1 - TClim_min) * yunit
        xd = (2 * xunit)
        yd = (2 * yunit)

        Grphs.FillEllipse(Brushes.Black, xc, yc, xd, yd)

    End Sub


    ' **************** check to know whether given temperatures are inside area **************
    ' THIS FUNCTIONS CHECKS IF point is inside referenced area   
    ' Parameters
    ' noarea (integer)- the number of area to compare   
    ' points (dataRow) - point list of rows within datatable
    ' TE (double), TC (double) - double: the temeprautures to check

    Public Function InsideArea(ByVal noarea As Integer, ByVal points() As DataRow, ByVal TE As Double, ByVal TC As Double) As Boolean
        ' Returns True if the point lies in any area numbered 1 to noarea, not only in area
        ' noarea. Rows of one area must be contiguous and in ascending TC, because only
        ' neighbouring rows form a band and the TC test assumes tcx0 <= tcx1.
        Dim i, i1 As Integer
        Dim tcx0, tex01, tex02 As Double
        Dim tcx1, tex11, tex12 As Double
        Dim texmin, texmax As Double

        InsideArea = False
        ' for every area used
        For i = 1 To noarea
            ' for every pair of limits   
            For i1 = 0 To points.Length - 2
                ' se if poins thepair of points of this area   
                If CInt(points(i1).Item("area_id")) = i And CInt(points(i1 + 1).Item("area_id")) = i Then
                    ' both in area, so a pair of points inside area
                    tex01 = points(i1).Item("TEmin")
                    tex02 = points(i1).Item("TEmax")
                    tcx0 = points(i1).Item("TC")
                    tex11 = points(i1 + 1).Item("TEmin")
                    tex12 = points(i1 + 1).Item("TEmax")
                    tcx1 = points(i1 + 1).Item("TC")

                    ' check if TC is inside interval   
                    If TC <= tcx1 + 0.1 And TC >= tcx0 - 0.1 Then
                        'get the temperatures elevations
                        texmin = tex01 + ((tex11 - tex01) / (tcx1 - tcx0)) * (TC - tcx0)
                        ' Left and right limits are interpolated linearly at this TC. Example:
                        ' rows TC 20 (TE -40..0) and TC 40 (TE -30..10) with TC = 30 give -35..5.
                        ' Two rows with equal TC make the divisor zero; Double arithmetic then
                        ' gives infinite or NaN bounds, not an exception.
                        texmax = tex02 + ((tex12 - tex02) / (tcx1 - tcx0)) * (TC - tcx0)
                        ' Both the TC test and the TE test accept points up to 0.1 °C outside the
                        ' band, so points on an edge count as inside.
                        If TE >= texmin - 0.1 And TE <= texmax + 0.1 Then
                            ' this point is inside
                            InsideArea = True
                            Exit Function
                        End If
                    End If

                End If
            Next
        Next
    End Function



End Class
