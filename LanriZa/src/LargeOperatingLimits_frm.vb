' Shows a compressor's operating-limit chart and its legend in a form, and can print the same
' content on one page. Drawing is deferred: Load and every repaint of either picture box start a
' 500 ms timer, and its tick runs DrawDiagram once, which paints both boxes through
' CreateGraphics. The caller must set Project, points and pointssp before the form loads; points
' supplies the title and the limit areas, and pointssp supplies the extra lines. TalrifenTools
' paints the chart on both the screen and the print path, given the project's refrigerant and
' temperatures.
Option Infer On

Public Class LargeOperatingLimits_frm
    ''' <summary>
    ''' Source of the refrigerant and of the evaporating and condensing temperatures marked on the
    ''' chart and printed.
    ''' </summary>
    Public Project As GlobalData
    ''' <summary>
    ''' Limit rows; the first row gives the compressor and refrigerant for the title, and rows of
    ''' one areacode must be adjacent to produce a single legend entry.
    ''' </summary>
    Public points() As System.Data.DataRow
    ''' <summary>
    ''' Rows of the extra lines, grouped by adjacent LineId, with each group giving one legend entry
    ''' from its LoadPct and fan flag.
    ''' </summary>
    Public pointssp() As System.Data.DataRow
    ''' <summary>
    ''' One-shot delay between a start and a drawing, because DrawDiagram stops it on each tick.
    ''' </summary>
    Dim drawtimer As New System.Windows.Forms.Timer
    Private Sub LargeOperatingLimits_frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        drawtimer.Interval = 500
        ' VB's relaxed delegate conversion accepts DrawDiagram without the sender and EventArgs
        ' that Tick supplies.
        AddHandler drawtimer.Tick, AddressOf DrawDiagram
        drawtimer.Start()

    End Sub

    ''' <summary>
    ''' The pictures are drawn through CreateGraphics, which a repaint erases, so each repaint
    ''' starts the timer again.
    ''' </summary>
    Private Sub Pictures_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles OperatingLimits_pic.Paint, OperatingLimitsLegend_pic.Paint
        drawtimer.Start()
    End Sub

    Private Sub LargeOperatingLimits_frm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing stops the timer, so no later tick draws into the closed form.
        drawtimer.Dispose()
    End Sub

    Private Sub DrawDiagram()
        ' The timer is stopped first so that one start draws once.
        drawtimer.Stop()

        With Me
            ' points(0) must exist, so an empty points array fails here before anything is drawn.
            .Text = GlobalFunction.GetLanguageText("OPERATINGLIMITS") & " " & CStr(points(0)("compr")) & ", " & CStr(points(0)("ref"))
        End With

        Dim n As Integer
        Dim pt As Point
        ' The origin is (0,0) on screen, whereas printing passes the chart's top-left corner.
        pt.X = 0
        pt.Y = 0

        ' This draws through CreateGraphics, so the chart stays only until the control next
        ' repaints, which starts the timer again.
        Using g As Graphics = Me.OperatingLimits_pic.CreateGraphics
            GlobalData_mod.TalrifenTools.PaintOperatingLimits(g, _
                                                           Me.OperatingLimits_pic.ClientRectangle, _
                                                           points, Project.Ref, Project.TE, _
                                                           Project.TC, pointssp, pt, True)
        End Using
        Dim rec As Rectangle
        With Me.OperatingLimitsLegend_pic

            ' The / yields a Double that is rounded into the Integer fields, so a 500-pixel-wide
            ' box gives rec.X 10 and rec.Width 480.
            rec.X = 2 * .Width / 100
            rec.Y = 1 * .Height / 100
            rec.Width = 96 * .Width / 100
            rec.Height = 8 * .Height / 100
            n = 0

            Dim areacode As String = ""
            Dim row As System.Data.DataRow
            Dim text As String

            For Each row In points
                ' A new entry is drawn only when areacode differs from that of the previous row.
                If areacode <> CStr(row("areacode")) Then
                    areacode = row("areacode")
                    ' n is the height returned by the previous legend call, so each entry starts
                    ' below the last one plus a 1% gap; the first starts at 2% of the box height
                    ' because n is still 0.
                    rec.Y = rec.Y + n + .Height / 100
                    text = CStr(row("genlim")) & "_" & areacode
                    Using g As Graphics = .CreateGraphics
                        n = GlobalData_mod.TalrifenTools.PaintOperatingLimitLegend(g, rec, areacode, GlobalFunction.GetLanguageText(text))
                    End Using
                End If
            Next

            Dim linekey As Integer = 0
            Dim rowsp As System.Data.DataRow

            For Each rowsp In pointssp
                ' Each change of LineId from the previous row, starting from 0, adds one entry
                ' below the area entries, positioned the same way.
                If CType(rowsp("LineId"), Integer) <> linekey Then
                    linekey = CType(rowsp("LineId"), Integer)
                    rec.Y = rec.Y + n + .Height / 100
                    If CBool(rowsp("fan")) Then
                        ' CInt rounds LoadPct to a whole percent for the label.
                        text = "Min To " & CInt(rowsp("LoadPct")).ToString & "% " & GlobalFunction.GetLanguageText("WITHFAN")
                    Else
                        text = "Min To " & CInt(rowsp("LoadPct")).ToString & "%"
                    End If

                    Using g As Graphics = .CreateGraphics
                        n = GlobalData_mod.TalrifenTools.PaintOperatingLimitLegendSpecial(g, rec, linekey, text)
                    End Using
                End If
            Next
        End With
        Me.OperatingLimits_pic.Select()
    End Sub

    Private Sub Print_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_but.Click
        Dim prDialog As New PrintDialog
        Dim prDoc As New Printing.PrintDocument

        ' Nothing is printed if the dialog is cancelled.
        If prDialog.ShowDialog = DialogResult.OK Then
            prDoc.PrinterSettings = prDialog.PrinterSettings

            ' The page is drawn by PrintOperatingLimits, and Print returns before prDoc is
            ' disposed, as it is when printing fails.
            AddHandler prDoc.PrintPage, AddressOf Me.PrintOperatingLimits
            Try
                prDoc.Print()
            Finally
                prDoc.Dispose()
            End Try
        End If
    End Sub

    Private Sub PrintOperatingLimits(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim fnt As New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel, 0)
        ' Everything fits on one page, so no further pages are requested.
        ev.HasMorePages = False
        Dim dy As Integer
        With ev
            Dim rec As Rectangle
            ' rec is the page minus a 5% margin on each side; a page 1000 wide gives X 50 and
            ' Width 900.
            rec.X = .PageBounds.Width / 20
            rec.Y = .PageBounds.Height / 20
            rec.Width = .PageBounds.Width * 18 / 20
            rec.Height = .PageBounds.Height * 18 / 20

            With .Graphics

                'draw border
                .DrawRectangle(Pens.LightGray, rec)

                'draw logo
                dy = rec.Width * 687 / 3175
                ' The logo fills half the inner width at half of dy, which scales with rec.Width.
                Dim rect1 As Rectangle
                rect1.X = rec.X + 1
                rect1.Y = rec.Y + 1
                rect1.Width = rec.Width / 2
                rect1.Height = dy / 2
                .DrawImage(Image.FromStream(IO.File.OpenRead(ProgDir & "\pic\TALRIFEN INNOVATION print.bmp")), rect1)

                'draw options
                Dim regx As Integer = rec.X + 52 * rec.Width / 100
                ' Captions start at 52% of the width and values at 75%, with each row 2% of the
                ' height below the previous one.
                Dim compx As Integer = rec.X + 75 * rec.Width / 100
                Dim hp As Integer = 2 * rec.Height / 100
                Dim regy As Integer = rec.Y + hp
                Dim caption As String
                Dim text As String

                caption = GlobalFunction.GetLanguageTextPrint("COMPRESSOR")
                text = points(0)("compr")
                .DrawString(caption, fnt, Brushes.Black, regx, regy)
                .DrawString(text, fnt, Brushes.Black, compx, regy)

                regy = regy + hp
                caption = GlobalFunction.GetLanguageTextPrint("REFRIGERANT")
                text = points(0)("ref")
                .DrawString(caption, fnt, Brushes.Black, regx, regy)
                .DrawString(text, fnt, Brushes.Black, compx, regy)

                regy = regy + hp
                caption = GlobalFunction.GetLanguageTextPrint("EVAPORATINGTEMP")
                ' Temperatures are printed with a fixed °C label and no unit conversion.
                text = Project.TE.ToString & "°C"
                .DrawString(caption, fnt, Brushes.Black, regx, regy)
                .DrawString(text, fnt, Brushes.Black, compx, regy)

                regy = regy + hp
                caption = GlobalFunction.GetLanguageTextPrint("CONDENSINGTEMP")
                text = Project.TC.ToString & "°C"
                .DrawString(caption, fnt, Brushes.Black, regx, regy)
                .DrawString(text, fnt, Brushes.Black, compx, regy)

                'draw OperatingLimits
                rect1.Y = rect1.Y + rect1.Height + rec.Height / 100
                ' The chart spans the full inner width, sits 1% of the height below the logo, and
                ' has a height that is a fixed fraction of its width.
                rect1.Width = rec.Width
                rect1.Height = rec.Width * 549 / 600

                Dim Pt As Point
                Pt.X = rect1.X
                Pt.Y = rect1.Y

                ' Unlike the screen call, this passes the chart's own top-left corner as the
                ' origin and False as the last argument.
                GlobalData_mod.TalrifenTools.PaintOperatingLimits(ev.Graphics, rect1, points, Project.Ref, _
                                                               Project.TE, Project.TC, pointssp, Pt, False)

                'draw legend
                rect1.Y = rect1.Y + rect1.Height + rec.Height / 100
                rect1.Height = rec.Width * 152 / 600

                Pt.X = rect1.X
                Pt.Y = rect1.Y

                Dim rec2 As Rectangle
                rec2.X = rect1.X + 2 * rect1.Width / 100
                ' Starting 6.25% above the block and stepping 11.25% per entry puts the first
                ' entry at 5% of the legend height; print entries use these fixed steps instead of
                ' the heights the painter returns.
                rec2.Y = rect1.Y - 6.25 * rect1.Height / 100
                ' Area entries fill the left 48%, and the special lines start at 52%.
                rec2.Width = 48 * rect1.Width / 100
                rec2.Height = 10 * rect1.Height / 100

                Dim areacode As String = ""
                Dim row As System.Data.DataRow

                For Each row In points
                    If CStr(row("areacode")) <> areacode Then
                        areacode = row("areacode")
                        rec2.Y = rec2.Y + 11.25 * rect1.Height / 100
                        text = CStr(row("genlim")) & "_" & areacode
                        GlobalData_mod.TalrifenTools.PaintOperatingLimitLegend(ev.Graphics, rec2, areacode, GlobalFunction.GetLanguageText(text))
                    End If
                Next

                ' Reset to the top so the special lines form a second column beside the area
                ' entries.
                rec2.Y = rect1.Y - 6.25 * rect1.Height / 100
                rec2.X = rect1.X + 52 * rect1.Width / 100

                Dim linekey As Integer = 0
                Dim rowsp As System.Data.DataRow

                For Each rowsp In pointssp
                    If CType(rowsp("LineId"), Integer) <> linekey Then
                        linekey = CType(rowsp("LineId"), Integer)
                        rec2.Y = rec2.Y + 11.25 * rect1.Height / 100
                        If CBool(rowsp("fan")) Then
                            text = "Min To " & CStr(rowsp("LoadPct")) & "% " & GlobalFunction.GetLanguageText("WITHFAN")
                        Else
                            text = "Min To " & CStr(rowsp("LoadPct")) & "%"
                        End If

                        GlobalData_mod.TalrifenTools.PaintOperatingLimitLegendSpecial(ev.Graphics, rec2, linekey, text)
                    End If
                Next

            End With
        End With
        ' The font is created for each page and released here.
        fnt.Dispose()
    End Sub
End Class
