' Saves the form's project settings to a project file and runs compressor calculations from the
' same settings. Saving goes from SaveData, which may ask for a file name, through an optional
' template copy to WriteData, which rewrites the key/value rows and updates the window title.
' Calculating starts with Calculate_CheckInput, which adds error nodes to Result_tree. One of the
' Selection, SingleCalc or Tabulate routines then feeds compressor rows to CalculateCompressor,
' which appends to CalcResult. Project, CurFile, CurFileDefined and CalcResult are shared by all
' of these, and the tabulation temporarily overwrites Project temperatures and restores them
' afterwards.
Imports System.IO
Imports SelbeDor.CoolPack

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ForceNewName True behaves as "Save As": the file dialog is shown even when a current file is
    ''' already set.
    ''' </summary>
    Private Sub SaveData(ByVal ForceNewName As Boolean)
        Dim result As DialogResult
        Dim SaveProjectFile As SaveFileDialog = New SaveFileDialog()

        ' Called before any dialog, so it runs even when the user then cancels the save.
        GetAllData()
        ' A dialog is needed for "Save As" or when no file has been chosen yet; otherwise the data
        ' is written straight to CurFile.
        If ForceNewName Or (CurFileDefined = False) Then
            With SaveProjectFile
                .InitialDirectory = ProgDir
                .AddExtension = True
                .CheckFileExists = False
                .DefaultExt = "dca"
                .Filter = "LanriZa project file|*.dca"
                If (ForceNewName = True) Then
                    .Title = "Save LanriZa project file As..."
                Else
                    .Title = "Save LanriZa project file"
                End If
                result = .ShowDialog()
            End With
            ' On cancel, CurFile, CurFileDefined and NeedSave keep their previous values and
            ' nothing is written.
            If (result <> DialogResult.OK) Then
                Exit Sub
            End If
            ' The data itself is written after the template check below.
            CurFile = SaveProjectFile.FileName
            CurFileDefined = True
        End If
        'Apre nuovo file
        If File.Exists(CurFile) = False Then
            ' A missing target is first created by copying the template, so WriteData always finds
            ' an existing file to write into.
            MakeNewProjectFile(CurFile)
        End If
        'Scrivo i dati nel DB progetto
        WriteData()
        ' The changes count as saved once the file is written.
        NeedSave = False
    End Sub

    ''' <summary>
    ''' Replaces every row of ProjectFile.locitems with 18 key/value rows, writes them to CurFile
    ''' and refreshes the title, which then shows the file just saved.
    ''' </summary>
    Private Sub WriteData()
        Dim entry(2) As String
        Dim rows As System.Data.DataRowCollection = ProjectFile.locitems.Rows

        ' Clearing first keeps each key from appearing twice when the same project is saved again.
        rows.Clear()

        ' The one array is reused for every row because each Add copies its values into a new
        ' DataRow; ids run 1 to 18 in the order written.
        entry(0) = "1" : entry(1) = "CUSTOMER" : entry(2) = Project.Customer : rows.Add(entry)
        ' Each id is the previous id plus one, so rows can be inserted or reordered here without
        ' renumbering by hand.
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "PROJECT" : entry(2) = Project.Project : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "SALESMANAGER" : entry(2) = Project.SalesManager : rows.Add(entry)

        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "MODE" : entry(2) = Project.CalcMode.ToString : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "REF" : entry(2) = Project.Ref.ToString : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "COMPRESSOR" : entry(2) = Project.Compressor : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "COMPRESSORGROUP" : entry(2) = Project.CompressorGroup : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "TE" : entry(2) = Project.TE.ToString : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "TC" : entry(2) = Project.TC.ToString : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "T1MODE" : entry(2) = Project.T1Mode.ToString : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "T1" : entry(2) = Project.T1.ToString : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "T1E" : entry(2) = Project.T1e.ToString : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "T3MODE" : entry(2) = CStr(Project.T3Mode) : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "DT3" : entry(2) = Project.dT3.ToString : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "POWERSUPPLY" : entry(2) = Project.PowerSupply.ToString : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "SELECTIONCAP" : entry(2) = Project.QEtarget.ToString : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "SELECTIONRANGE" : entry(2) = Project.QErange.ToString : rows.Add(entry)
        entry(0) = (CInt(entry(0)) + 1).ToString : entry(1) = "STDCALC" : entry(2) = Project.StandardOp.ToString : rows.Add(entry)

        ' Called only after all rows are built, so the file holds the full set of keys.
        ProjectFile.WriteToFile(CurFile, "project")
        SetProgramTitle()
    End Sub

    ''' <summary>
    ''' Overwrite is True, so an existing file at targetFile would be replaced by the template.
    ''' </summary>
    Private Sub MakeNewProjectFile(ByVal targetFile As String)
        'Creo un nuovo file di progetto vuoto
        File.Copy(ProgDir + "\pba.dcp", targetFile, True)
    End Sub

    ''' <summary>
    ''' Shows the current file path after the program name only once a file has been chosen.
    ''' </summary>
    Private Sub SetProgramTitle()
        If CurFileDefined = True Then
            Me.Text = GetLanguageText("NAME") + " - " + CurFile
        Else
            Me.Text = GetLanguageText("NAME")
        End If
    End Sub

    Private Sub ClearCalcResult()
        CalcResult.locitems.Rows.Clear()
    End Sub
#Region "Calculation routines"

    ''' <summary>
    ''' Returns False when GetId throws for any reason; ActCalcResult is changed only when the
    ''' lookup succeeds.
    ''' </summary>
    Private Function GetCalcResult(ByVal id As Integer) As Boolean
        Try
            ActCalcResult = CalcResult.GetId(id)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False if any check fails, and adds one Result_tree node per failure, so several
    ''' messages can appear together; Tabulation checks only the suction and discharge rules, and
    ''' none at all for standard operation.
    ''' </summary>
    Private Function Calculate_CheckInput() As Boolean
        Dim ok As Boolean = True
        Dim TempValue As Double

        'Controllo limiti operativi impostati
        Dim siUnits As Boolean
        Dim siLabel As String
        ' Limits come back from LimitTE/LimitTC in SI; the label and a conversion are needed only
        ' to display them in US units.
        If (ProgOptions.ProgramUnitSystem = UnitSystemTypes.SI) Then
            siUnits = True
            siLabel = "°C"
        Else
            siUnits = False
            siLabel = "F"
        End If
        Select Case Project.CalcMode
            Case CalculationModeItems.Selection, CalculationModeItems.SingleCalc
                TempValue = Project.TE
                If (LimitTE(TempValue) = True) Then
                    Dim node As New TreeNode
                    node.Text = GetLanguageText("ERROR_TE")
                    ' When the value returned by LimitTE is below the entered TE, it is reported
                    ' as the maximum, otherwise as the minimum; the Project value itself is not
                    ' changed.
                    If (TempValue < Project.TE) Then
                        If (siUnits = False) Then
                            TempValue = calcSItoUS(TempValue, UnitTypes.T)
                        End If
                        node.Text = node.Text + ", max " + TempValue.ToString + siLabel
                    Else
                        If (siUnits = False) Then
                            TempValue = calcSItoUS(TempValue, UnitTypes.T)
                        End If
                        node.Text = node.Text + ", min " + TempValue.ToString + siLabel
                    End If
                    Result_tree.Nodes.Add(node)
                    ok = False
                End If
                TempValue = Project.TC
                If (LimitTC(TempValue) = True) Then
                    Dim node As New TreeNode
                    node.Text = GetLanguageText("ERROR_TC")
                    If (TempValue < Project.TC) Then
                        If (siUnits = False) Then
                            TempValue = calcSItoUS(TempValue, UnitTypes.T)
                        End If
                        node.Text = node.Text + ", max " + TempValue.ToString + siLabel
                    Else
                        If (siUnits = False) Then
                            TempValue = calcSItoUS(TempValue, UnitTypes.T)
                        End If
                        node.Text = node.Text + ", min " + TempValue.ToString + siLabel
                    End If
                    Result_tree.Nodes.Add(node)
                    ok = False
                End If

                'Pressione di aspirazione tra TE e T1e
                If (Project.TE > Project.T1e + 0.01) Or (Project.T1e > Project.T1 + 0.01) Then
                    ' Requires TE ≤ T1e ≤ T1 within 0.01. For example TE -10, T1e -5, T1 -6 fails
                    ' because -5 > -5.99.
                    Dim node As New TreeNode
                    node.Text = GetLanguageText("ERROR_SUCTION")
                    Result_tree.Nodes.Add(node)
                    ok = False
                End If

                'Pressione di scarico con dT3>0
                If (Project.dT3 < -0.01) Or (Project.TC - Project.dT3 < Project.TE - 0.01) Then
                    ' Fails for a negative dT3 or when the liquid temperature TC - dT3 falls below
                    ' TE; e.g. TC 40, dT3 5 gives 35, so TE must not exceed about 35.01.
                    Dim node As New TreeNode
                    node.Text = GetLanguageText("ERROR_DISCHARGE")
                    Result_tree.Nodes.Add(node)
                    ok = False
                End If

            Case CalculationModeItems.Tabulation
                ' With standard operation the suction and liquid temperatures are not user inputs,
                ' so there is nothing to check.
                If (Project.StandardOp = False) Then
                    'Pressione di aspirazione tra TE e T1e
                    If (Project.T1e > Project.T1 + 0.01) Then
                        Dim node As New TreeNode
                        node.Text = GetLanguageText("ERROR_SUCTION")
                        Result_tree.Nodes.Add(node)
                        ok = False
                    End If

                    'Pressione di scarico con dT3>0
                    If (Project.T3Mode = 0) And (Project.dT3 < -0.01) Then
                        Dim node As New TreeNode
                        node.Text = GetLanguageText("ERROR_DISCHARGE")
                        Result_tree.Nodes.Add(node)
                        ok = False
                    End If
                End If
        End Select
        Return ok
    End Function

    Private Sub Calculate_Selection()
        Dim comp As DataRow

        CompressorRefrigerantList()
        ' Each row is tried; CalculateCompressor itself decides, by capacity and operating area,
        ' whether it reaches CalcResult.
        For Each comp In CompressorGroupRefrigerant.Rows
            CalculateCompressor(comp)
        Next
    End Sub

    ''' <summary>
    ''' Calculates one selected compressor/refrigerant pair and exits silently when nothing is
    ''' selected or the pair does not match exactly one row.
    ''' </summary>
    Private Sub Calculate_SingleCalc()
        Dim comp As DataRow
        Dim rws() As DataRow

        If Compressor_combo.SelectedItem Is Nothing Then
            Exit Sub
        End If
        'Cerco il compressore e frigorifero
        rws = Compressor.locitems.Select("CompressorName = '" + Compressor_combo.SelectedItem.ToString() + "' AND RefrigerantName = '" + Refrigerant_combo.SelectedItem.ToString() + "'", "id ASC")
        If rws Is Nothing Then
            Exit Sub
        End If
        If (rws.Length <> 1) Then
            Exit Sub
        End If
        comp = rws(0)

        ' For "R744_CO2" the CO2 routine runs first and the general routine runs afterwards as
        ' well, so both add their own results.
        If (Refrigerant_combo.SelectedItem.ToString = "R744_CO2") Then
            CalculateCompressorCo2(comp)
        End If
        CalculateCompressor(comp)
    End Sub

    ''' <summary>
    ''' Computes a grid of results over the compressor's operating range in 5-degree steps, TE
    ''' varying fastest inside each TC row, then restores the Project temperatures.
    ''' </summary>
    Private Sub Calculate_TabulateCalc()
        Dim comp As DataRow
        Dim rws() As DataRow
        Dim i, j, x, y As Integer
        Dim TE0, TC0, T1o, T1eo, dT3o As Double
        Dim TEmin, TEmax, TCmin, TCmax As Double

        If Compressor_combo.SelectedItem Is Nothing Then
            Exit Sub
        End If
        'Cerco il compressore e frigorifero
        rws = Compressor.locitems.Select("CompressorName = '" + Compressor_combo.SelectedItem.ToString() + "' AND RefrigerantName = '" + Refrigerant_combo.SelectedItem.ToString() + "'", "id ASC")
        If rws Is Nothing Then
            Exit Sub
        End If
        If (rws.Length <> 1) Then
            Exit Sub
        End If
        comp = rws(0)

        'Salvo parametri limiti attuali
        TE0 = Project.TE
        TC0 = Project.TC
        T1o = Project.T1
        T1eo = Project.T1e
        dT3o = Project.dT3

        'Uscita table
        GetOperatingRange(comp, TEmin, TEmax, TCmin, TCmax)
        ' Rounds the range inward to multiples of 5. For example TEmin -23.4 becomes -20 and TEmax
        ' 12.7 becomes 10, so x = 30/5 + 1 = 7 columns.
        TEmin = System.Math.Ceiling(TEmin / 5) * 5
        TCmin = System.Math.Ceiling(TCmin / 5) * 5
        TEmax = System.Math.Floor(TEmax / 5) * 5
        TCmax = System.Math.Floor(TCmax / 5) * 5
        x = CInt((TEmax - TEmin) / 5) + 1
        y = CInt((TCmax - TCmin) / 5) + 1

        'Calcolo tabella
        For j = 1 To y
            For i = 1 To x
                ' Project is overwritten because CalculateCompressor reads its temperatures from
                ' Project, not from parameters.
                Project.TE = TEmin + (i - 1) * 5
                Project.TC = TCmin + (j - 1) * 5
                If Project.StandardOp = False Then
                    'Calcolo dT3 e T1 derivati
                    If Project.T3Mode = 1 Then
                        ' T3Mode 1 keeps the liquid temperature TC0 - dT3o fixed. With TC0 40 and
                        ' dT3o 5 (liquid 35), grid TC 30 gives dT3 0 and TC 45 gives dT3 10.
                        If TC0 - dT3o > Project.TC Then
                            Project.dT3 = 0
                        Else
                            Project.dT3 = Project.TC - (TC0 - dT3o)
                        End If
                    End If

                    'Calcolo T1 e T1e
                    If (Project.T1Mode = 0) Then
                        'T1 e T1e assoluti
                        If (Project.TE > T1eo) Then
                            ' In absolute mode T1 and T1e keep their entered values, but never
                            ' fall below the grid TE; e.g. T1o 5 with TE 10 gives T1 10.
                            Project.T1e = Project.TE
                        Else
                            Project.T1e = T1eo
                        End If
                        If (Project.TE > T1o) Then
                            Project.T1 = Project.TE
                        Else
                            Project.T1 = T1o
                        End If
                    Else
                        'T1 e T1e derivato
                        Project.T1 = Project.TE + (T1o - TE0)
                        ' In derived mode the entered offset from TE is kept: TE0 -10 and T1o 0
                        ' give +10, so grid TE -20 gives T1 -10.
                        Project.T1e = Project.TE + (T1eo - TE0)
                    End If
                End If
                CalculateCompressor(comp)
            Next
        Next

        'Ripristino parametri precedenti
        Project.TE = TE0
        ' Needed because the loop left the last grid point in Project; other screens and the next
        ' save read these values.
        Project.TC = TC0
        Project.T1 = T1o
        Project.T1e = T1eo
        Project.dT3 = dT3o
    End Sub

    ''' <summary>
    ''' Evaluates capacity (QE), power (P) and the G value for one compressor at Project.TE/TC,
    ''' corrects them for the supply and non-standard conditions, then adds a CalcResult row unless
    ''' a Selection filter rejects it.
    ''' </summary>
    Private Function CalculateCompressor(ByVal comp As DataRow) As Boolean
        Dim CoLim As String
        Dim QEokTol As Boolean
        Dim COP, QE, P, G As Double
        Dim TE0, TC0 As Double
        Dim i As Integer
        Dim QE_k As Double
        Dim Pk(9) As Double
        Dim Gk(9) As Double
        Dim P1, QE1, QE1k, QE1_k, G1 As Double
        Dim QE2_k As Double
        Dim k(9) As Double

        'Scompongo la formula
        Dim Qk(9) As Double

        TE0 = Project.TE
        TC0 = Project.TC

        ' Each compressor row holds three blocks of 10 coefficients, in columns 5-14, 15-24 and
        ' 25-34.
        For i = 0 To 9
            Qk(i) = ToDouble(CStr(comp(5 + i)))
            Pk(i) = ToDouble(CStr(comp(15 + i)))
            Gk(i) = ToDouble(CStr(comp(25 + i)))
        Next

        ' The ten terms of a cubic polynomial in TE and TC: constant, linear, square and cross
        ' terms, then the four cubic terms.
        k(0) = 1
        k(1) = TE0
        k(2) = TC0
        k(3) = TE0 ^ 2
        k(4) = TE0 * TC0
        k(5) = TC0 ^ 2
        k(6) = TE0 ^ 3
        k(7) = TE0 ^ 2 * TC0
        k(8) = TE0 * TC0 ^ 2
        k(9) = TC0 ^ 3

        'Standard 50Hz
        QE = 0
        P = 0
        G = 0
        ' Example: with only Qk(0) = 1000 and Qk(1) = 20 nonzero and TE -10, QE = 1000 + 20 × -10
        ' = 800.
        For i = 0 To 9
            QE = QE + Qk(i) * k(i)
            P = P + Pk(i) * k(i)
            G = G + Gk(i) * k(i)
        Next

        'Correzione 60Hz
        Select Case Project.PowerSupply
            ' Supply codes 2, 3 and 4 scale all three values by the same factor; codes 0 and 1
            ' leave them as computed.
            Case 2, 3, 4
                QE = QE * 1.18
                P = P * 1.18
                G = G * 1.18
        End Select

        'Correzione per condizioni non standard
        QE1 = QE
        ' QE1, P1, G1 and the ratio and sum derived from them hold the values before the
        ' non-standard correction, and are stored alongside the corrected ones.
        P1 = P
        G1 = G
        QE1k = QE / P1
        QE1_k = QE + P1
        ' Changes QE, G and QE_k in place; for standard operation QE_k simply equals QE.
        Call CorrectForNonStandard(QE, P, G, QE_k)

        'Calcolo corrente assorbita
        Dim ip1, ip2 As Double
        ip1 = CalculateCurrent(comp, P1, Project.PowerSupply)
        ip2 = CalculateCurrent(comp, P, Project.PowerSupply)

        QE2_k = QE_k + P
        COP = QE / P

        'Verifico i limiti solo in modalità selezione
        If Project.CalcMode = CalculationModeItems.Selection Then
            ' Rejects capacities outside the tolerance band around QEtarget × 1000. With QEtarget
            ' 10 and QErange 5, QE 10400 (4 % off) is kept and QE 10600 (6 %) is dropped.
            If Math.Abs(QE / Project.QEtarget / 1000 - 1) > Project.QErange / 100 Then
                Exit Function
            End If
        End If

        'Ok, verifico i limiti
        CoLim = "" : QEokTol = CheckOperatingLimits(comp, False, CoLim)
        ' In Selection mode only compressors inside an operating area are listed; other modes add
        ' every result, with QEokTol and the area code recording the outcome.
        If (Project.CalcMode = CalculationModeItems.Selection) Then
            'Ok, aggiungo compressore ai dati
            If (QEokTol = True) Then
                CalcResult.Add(CStr(comp("CompressorName")), Project.Ref, Project.TE, Project.TC, Project.StandardOp, Project.T1, Project.dT3, CStr(Project.PowerSupply), QE, P, G, ip2, QE2_k, COP, QEokTol, CoLim, Project.T1e, QE_k, QE1, P1, G1, ip1, QE1_k, QE1k)
            End If
        Else
            CalcResult.Add(CStr(comp("CompressorName")), Project.Ref, Project.TE, Project.TC, Project.StandardOp, Project.T1, Project.dT3, CStr(Project.PowerSupply), QE, P, G, ip2, QE2_k, COP, QEokTol, CoLim, Project.T1e, QE_k, QE1, P1, G1, ip1, QE1_k, QE1k)
        End If
    End Function

    ''' <summary>
    ''' Same calculation as CalculateCompressor, except that in Selection mode compressors of group
    ''' "SCC" skip the capacity tolerance check.
    ''' </summary>
    Private Function CalculateCompressorCo2(ByVal comp As DataRow) As Boolean
        Dim CoLim As String
        Dim QEokTol As Boolean
        Dim COP, QE, P, G As Double
        Dim TE0, TC0 As Double
        Dim i As Integer
        Dim QE_k As Double
        Dim Pk(9) As Double
        Dim Gk(9) As Double
        Dim P1, QE1, QE1k, QE1_k, G1 As Double
        Dim QE2_k As Double
        Dim k(9) As Double

        'Scompongo la formula
        Dim Qk(9) As Double

        TE0 = Project.TE
        TC0 = Project.TC

        For i = 0 To 9
            Qk(i) = ToDouble(CStr(comp(5 + i)))
            Pk(i) = ToDouble(CStr(comp(15 + i)))
            Gk(i) = ToDouble(CStr(comp(25 + i)))
        Next

        k(0) = 1
        k(1) = TE0
        k(2) = TC0
        k(3) = TE0 ^ 2
        k(4) = TE0 * TC0
        k(5) = TC0 ^ 2
        k(6) = TE0 ^ 3
        k(7) = TE0 ^ 2 * TC0
        k(8) = TE0 * TC0 ^ 2
        k(9) = TC0 ^ 3

        'Standard 50Hz
        QE = 0
        P = 0
        G = 0
        For i = 0 To 9
            QE = QE + Qk(i) * k(i)
            P = P + Pk(i) * k(i)
            G = G + Gk(i) * k(i)
        Next

        'Correzione 60Hz
        Select Case Project.PowerSupply
            Case 2, 3, 4
                QE = QE * 1.18
                P = P * 1.18
                G = G * 1.18
        End Select

        'Correzione per condizioni non standard
        QE1 = QE
        P1 = P
        G1 = G
        QE1k = QE / P1
        QE1_k = QE + P1
        Call CorrectForNonStandard(QE, P, G, QE_k)

        'Calcolo corrente assorbita
        Dim ip1, ip2 As Double
        ip1 = CalculateCurrent(comp, P1, Project.PowerSupply)
        ip2 = CalculateCurrent(comp, P, Project.PowerSupply)

        QE2_k = QE_k + P
        COP = QE / P

        'Verifico i limiti solo in modalità selezione, tranne che per compressore SCC dove esegue sempre il calcolo
        If Project.CalcMode = CalculationModeItems.Selection Then
            If comp("CompressorGroup") <> "SCC" Then
                If Math.Abs(QE / Project.QEtarget / 1000 - 1) > Project.QErange / 100 Then
                    Exit Function
                End If
            End If
        End If

        'Ok, verifico i limiti
        CoLim = "" : QEokTol = CheckOperatingLimits(comp, False, CoLim)
        If (Project.CalcMode = CalculationModeItems.Selection) Then
            'Ok, aggiungo compressore ai dati
            If (QEokTol = True) Then
                CalcResult.Add(CStr(comp("CompressorName")), Project.Ref, Project.TE, Project.TC, Project.StandardOp, Project.T1, Project.dT3, CStr(Project.PowerSupply), QE, P, G, ip2, QE2_k, COP, QEokTol, CoLim, Project.T1e, QE_k, QE1, P1, G1, ip1, QE1_k, QE1k)
            End If
        Else
            CalcResult.Add(CStr(comp("CompressorName")), Project.Ref, Project.TE, Project.TC, Project.StandardOp, Project.T1, Project.dT3, CStr(Project.PowerSupply), QE, P, G, ip2, QE2_k, COP, QEokTol, CoLim, Project.T1e, QE_k, QE1, P1, G1, ip1, QE1_k, QE1k)
        End If
    End Function

    ''' <summary>
    ''' Rescales QE and G from the reference suction state to the actual one using refrigerant
    ''' properties; temperatures are converted from °C to K by adding KK.
    ''' </summary>
    Private Sub CorrectForNonStandard(ByRef QE As Double, ByRef P As Double, ByRef G As Double, ByRef QE_k As Double)
        Dim QEreal, QEk, QEstd, h2, h1, h3e, h3 As Double
        Dim KK As Double = 273.15

        ' Set before the early exit so standard operation returns QE_k equal to the incoming QE.
        QE_k = QE

        'Skip se standard
        If (Project.StandardOp = True) Then
            Exit Sub
        End If

        RefCalc.SetRNumber(Project.Ref)

        Dim Pc, Pe, ro2, ro1 As Double
        Dim TT() As String
        Dim T2, T3, TC As Double
        'Pressioni di evaporazione e condensazione
        Dim TE As Double = Project.TE + KK
        TC = Project.TC + KK
        Pe = RefCalc.PDewT(TE)
        Pc = RefCalc.PDewT(TC)
        TT = Refrigerant_combo.SelectedItem.ToString.Split("/".ToCharArray)

        ' A refrigerant name without "/" uses a fixed 20 °C reference suction temperature; a name
        ' containing "/" uses TE + 10 K instead.
        If (TT.Length < 2) Then
            T2 = 20 + KK
        Else
            T2 = TE + 10
        End If

        'Effetto frigorifero e densità di riferimento
        T3 = TC
        ' Reference effect: saturated liquid at TC (no subcooling) to vapour at the reference
        ' suction temperature, plus the density of that vapour.
        h3 = RefCalc.HBubT(T3, -1)
        h1 = RefCalc.HTP(T2, Pe, 1, -1)
        QEstd = h1 - h3
        ro1 = 1 / RefCalc.VTP(T2, Pe, 1, -1)

        'Effetto frigorifero con T1e e dT3
        T2 = Project.T1e + KK
        T3 = Project.TC - Project.dT3 + KK
        ' Actual effect uses liquid subcooled by dT3 and suction vapour at T1e; QEk below uses T1
        ' for both enthalpy and density.
        h3e = RefCalc.HBubT(T3, -1)
        h2 = RefCalc.HTP(T2, Pe, 1, -1)
        QEreal = h2 - h3e

        'Densità ed effetto frigorifero con T1
        T2 = Project.T1 + KK
        ro2 = 1 / RefCalc.VTP(T2, Pe, 1, -1)
        h2 = RefCalc.HTP(T2, Pe, 1, -1)
        QEk = h2 - h3e

        ' QE is scaled by the density ratio and the effect ratio, G by the density ratio only;
        ' e.g. ro2/ro1 0.9 and QEreal/QEstd 1.1 scale QE by 0.99.
        QE_k = QE * ro2 / ro1 * QEk / QEstd
        QE = QE * ro2 / ro1 * QEreal / QEstd
        G = G * ro2 / ro1
    End Sub

    ''' <summary>
    ''' Finds the current for power P by linear interpolation in the compressor's motor table, then
    ''' scales it by supply code; returns 0 when the compressor or its motor does not match exactly
    ''' one row.
    ''' </summary>
    Private Function CalculateCurrent(ByVal comp As DataRow, ByVal P As Double, ByVal PowerSupply As Integer) As Double
        Dim i, j As Integer
        Dim powerW(21) As Double          'Power
        Dim currentA(21) As Double        'Current
        Dim motor As DataRow()
        Dim motortable As DataRow()
        Dim CalculatedCurrent As Double

        CalculatedCurrent = 0

        'Cerco motore
        motor = CompressorData.locitems.Select("CompressorName = '" + CStr(comp("CompressorName")) + "'", "id ASC")
        If (motor.Length = 1) Then
            'Carico tabella
            motortable = Motors.locitems.Select("MotorCode = '" + CStr(motor(0)("CodMotore")) + "'", "id ASC")
            If (motortable.Length = 1) Then
                ' Reads columns W1..W22 and A1..A22 into indices 0..21; a column that fails to
                ' read leaves a 0 pair.
                For i = 1 To 22
                    Try
                        powerW(i - 1) = ToDouble(CStr(motortable(0)("W" + i.ToString)))
                        currentA(i - 1) = ToDouble(CStr(motortable(0)("A" + i.ToString)))
                    Catch ex As Exception
                        powerW(i - 1) = 0
                        currentA(i - 1) = 0
                    End Try
                Next
                ' WMAX limits how far the table is searched, capped at 21 so that i + 1 stays
                ' inside the arrays.
                j = CInt(motortable(0)("WMAX"))
                j = Math.Min(j, 21)
                ' Finds the segment whose end powers bracket P; if none does, i ends at j - 1
                ' after the loop and points j - 1 and j are used.
                For i = 0 To j - 2
                    If (powerW(i) <= P) And (powerW(i + 1) >= P) Then Exit For
                Next
                ' Example: powers 1000 and 2000 W with currents 4 and 6 A give 5 A at P = 1500 W.
                CalculatedCurrent = currentA(i) + ((currentA(i + 1) - currentA(i)) / (powerW(i + 1) - powerW(i))) * (P - powerW(i))
                ' Codes 0 and 2 keep the interpolated value; 1, 3 and 4 multiply it by 1.73, 1.2
                ' and 2.08.
                Select Case PowerSupply
                    Case 0
                        CalculatedCurrent = CalculatedCurrent
                    Case 1
                        CalculatedCurrent = CalculatedCurrent * 1.73
                    Case 2
                        CalculatedCurrent = CalculatedCurrent
                    Case 3
                        CalculatedCurrent = CalculatedCurrent * 1.2
                    Case 4
                        CalculatedCurrent = CalculatedCurrent * 2.08
                End Select
            End If
        End If
        Return CalculatedCurrent
    End Function

    ''' <summary>
    ''' Returns True for the first area that CheckOperatingArea accepts, trying areas from 1 up
    ''' to the highest area_id. AreaCode then holds that area's code; otherwise it stays empty.
    ''' </summary>
    Private Function CheckOperatingLimits(ByVal comp As DataRow, ByVal paint As Boolean, ByRef AreaCode As String) As Boolean
        Dim datalim As DataRow()
        Dim i, nArea As Integer
        Dim row As DataRow
        Dim Area() As DataRow

        AreaCode = ""
        Dim oplimit As Integer = CInt(comp("oplimit_id"))

        'Carico i limiti operativi per la coppia Compressore - Refrigerante
        datalim = OperatingLimits.locitems.Select("compr = '" & comp("CompressorName") & "' AND ref = '" & Project.Ref & "'", "id ASC")
        ' Stays False when the compressor/refrigerant pair has no limit rows at all, and then no
        ' diagram is painted either.
        CheckOperatingLimits = False
        If (datalim.Length > 0) Then
            'ho trovato dei dati, cerco il numero di aree
            nArea = 0
            For Each row In datalim
                If (CInt(row("area_id")) > nArea) Then
                    nArea = CInt(row("area_id"))
                End If
            Next
            'provo le aree, partendo da 1
            For i = 1 To nArea
                'verifico se TE e TC sono nel limite dell'area
                Area = OperatingLimits.locitems.Select("compr = '" & comp("CompressorName") & "' AND ref = '" & Project.Ref & "' AND area_id = '" & i.ToString & "'", "id ASC")
                ' Areas are tried in ascending order, so when areas overlap the lowest-numbered
                ' match supplies AreaCode.
                If CheckOperatingArea(Area) Then
                    'Ok, esco e setto i valori
                    CheckOperatingLimits = True
                    AreaCode = CStr(Area(0)("areacode"))
                    Exit For
                End If
            Next
            ' Painting uses every limit row of the pair, whatever the area check returned.
            If (paint = True) Then
                PaintWholeOperatingLimitsDiagram(datalim, CStr(comp("CompressorGroup")))
            End If
        End If
    End Function

#End Region

End Class
