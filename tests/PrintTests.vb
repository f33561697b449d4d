Imports System.Drawing.Printing

''' <summary>
''' Renders the forms' print handlers onto bitmaps and judges each page only by its share of inked
''' and of red pixels, so the tests pin page counts and rough content rather than exact drawings.
''' </summary>
Public Class PrintTests

    ''' <summary>
    ''' Draws the pages of a form's print handler onto bitmaps, in the order and number PrintDocument
    ''' asks for them: one more while the handler sets HasMorePages. The page is Letter at 100 dpi.
    ''' </summary>
    Private Shared Function PrintPages(ByVal form As Form, ByVal handler As String) As List(Of Bitmap)
        ' The handler is a private method with the PrintPage signature, invoked as PrintDocument
        ' would invoke it but with a Nothing sender.
        Dim method As Reflection.MethodInfo = form.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim pages As New List(Of Bitmap)
        ' 850 by 1100 pixels is 8.5 by 11 inches at 100 dpi; the margin rectangle leaves 100
        ' pixels on every side.
        Dim bounds As New Rectangle(0, 0, 850, 1100)
        Dim ev As PrintPageEventArgs
        Do
            Dim page As New Bitmap(bounds.Width, bounds.Height)
            Using g As Graphics = Graphics.FromImage(page)
                g.Clear(Color.White)
                ev = New PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), bounds, Nothing)
                method.Invoke(form, {Nothing, ev})
            End Using
            pages.Add(page)
            ' If LANRIZA_PAGES names a folder, each page is saved there as handler name plus page
            ' number, e.g. PrintPage1.png, for checking by eye.
            If Environment.GetEnvironmentVariable("LANRIZA_PAGES") IsNot Nothing Then page.Save(Path.Combine(Environment.GetEnvironmentVariable("LANRIZA_PAGES"), handler & pages.Count & ".png"))
            ' A sixth page stops a handler that keeps setting HasMorePages.
            If pages.Count > 5 Then Throw New InvalidOperationException("The pages do not end.")
        Loop While ev.HasMorePages
        Return pages
    End Function

    ''' <summary>
    ''' The share of the page's pixels in that colour, or in any colour but white.
    ''' </summary>
    Private Shared Function Ink(ByVal page As Bitmap, Optional ByVal colour As Func(Of Color, Boolean) = Nothing) As Double
        ' Locking as 32bpp ARGB gives one Integer per pixel, with each row exactly width × 4
        ' bytes, so a single flat copy covers the page.
        Dim data As Imaging.BitmapData = page.LockBits(New Rectangle(Point.Empty, page.Size), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
        Dim pixels(page.Width * page.Height - 1) As Integer
        Runtime.InteropServices.Marshal.Copy(data.Scan0, pixels, 0, pixels.Length)
        page.UnlockBits(data)
        ' With no colour test, any pixel that is not exactly white counts, including anti-aliased
        ' grey.
        Dim hits As Integer = pixels.Count(Function(p) If(colour Is Nothing, p <> Color.White.ToArgb(), colour(Color.FromArgb(p))))
        Return hits / pixels.Length
    End Function

    Private Shared Function Red(ByVal c As Color) As Boolean
        ' The bounds are loose so that the blended edges of red lines still count.
        Return c.R > 200 AndAlso c.G < 80 AndAlso c.B < 80
    End Function

    <Fact>
    Public Sub FilePrintDrawsTheTwoPagesOfTheDataSheet()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.SingleCalc
                 main.Calculate_but.PerformClick()
                 Dim pages As List(Of Bitmap) = PrintPages(main, "PrintPage")
                 Assert.Equal(2, pages.Count)
                 ' page 1 with its operating limits diagram, page 2 with its options
                 Assert.InRange(Ink(pages(0)), 0.01, 0.5)
                 ' Page 1 must carry some red, from its operating limits diagram.
                 Assert.InRange(Ink(pages(0), AddressOf Red), 0.0005, 0.1)
                 Assert.InRange(Ink(pages(1)), 0.002, 0.5)

                 ' after a calculation that finds nothing, File > Print does nothing
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.Selection
                 main.Calculate_but.PerformClick()
                 ' In selection mode the results sit one level down, under Nodes(0).
                 main.Result_tree.SelectedNode = main.Result_tree.Nodes(0).Nodes(0)
                 TypeInto(main.SelectionCapacity_box, "500")
                 main.Calculate_but.PerformClick()
                 Dim opened As New List(Of String)
                 ' The answer catches any form that File > Print might open; it stays armed across
                 ' the checks below, so the first form to open ends them.
                 OnDialog(Of Form)(Sub(dialog)
                                       opened.Add(dialog.GetType().Name)
                                       dialog.Close()
                                   End Sub)
                 main.IDM_FILE_PRINT.PerformClick()
                 ' Pump gives the 100 ms timer time to see a dialog if one opened.
                 Pump(300)
                 Assert.Empty(opened)

                 ' a changed value clears the result, and File > Print does nothing until the next Calculate
                 TypeInto(main.SelectionCapacity_box, "4")
                 main.Calculate_but.PerformClick()
                 main.Result_tree.SelectedNode = main.Result_tree.Nodes(0).Nodes(0)
                 TypeInto(main.EvapTemp_text, "-12")
                 main.IDM_FILE_PRINT.PerformClick()
                 Pump(300)
                 Assert.Empty(opened)

                 ' nor for the warning of a single point outside the operating limits
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.SingleCalc
                 TypeInto(main.EvapTemp_text, "-40")
                 main.Calculate_but.PerformClick()
                 main.Result_tree.SelectedNode = main.Result_tree.Nodes(0)
                 main.IDM_FILE_PRINT.PerformClick()
                 Pump(300)
                 Assert.Empty(opened)
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.Selection
                 TypeInto(main.EvapTemp_text, "-12")
                 main.Calculate_but.PerformClick()
                 main.Result_tree.SelectedNode = main.Result_tree.Nodes(0).Nodes(0)
                 main.IDM_FILE_PRINT.PerformClick()
                 Pump(300)
                 ' Only a fresh selection with a result selected lets File > Print open its
                 ' dialog, which the answer closes.
                 Assert.NotEmpty(opened)
             End Sub)
    End Sub

    <Fact>
    Public Sub LargeDiagramPrintsOnePage()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.SingleCalc
                 main.Calculate_but.PerformClick()
                 Dim pages As List(Of Bitmap) = Nothing
                 OnDialog(Of LargeOperatingLimits_frm)(Sub(dialog)
                                                           ' Printing runs inside the answer, while the large
                                                           ' form is still open and drawn.
                                                           pages = PrintPages(dialog, "PrintOperatingLimits")
                                                           dialog.Close()
                                                       End Sub)
                 DoubleClick(main.OperatingLimits_pic)
                 Assert.Equal(1, pages.Count)
                 Assert.InRange(Ink(pages(0)), 0.01, 0.5)
                 ' The red floor here is twice that of the data sheet's first page.
                 Assert.InRange(Ink(pages(0), AddressOf Red), 0.001, 0.1)
             End Sub)
    End Sub

    <Fact>
    Public Sub TabulationPrintsItsTablesOnTwoPages()
        OnUI(Sub()
                 Dim main As Form1 = StartProgram()
                 main.CalculationMode_combo.SelectedIndex = CalculationModeItems.Tabulation
                 Dim pages As List(Of Bitmap) = Nothing
                 ' In tabulation mode, Calculate opens TabResult_frm, and its pages are printed
                 ' inside the answer before it closes.
                 OnDialog(Of TabResult_frm)(Sub(dialog)
                                                pages = PrintPages(dialog, "PrintTabResult")
                                                dialog.Close()
                                            End Sub)
                 main.Calculate_but.PerformClick()
                 Assert.Equal(2, pages.Count)
                 Assert.All(pages, Sub(page) Assert.InRange(Ink(page), 0.01, 0.5))
             End Sub)
    End Sub

End Class
