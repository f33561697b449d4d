' Loads the compressor database tables from a .cdb file, turns the Compressor table into
' refrigerant, compressor group and compressor lists for the combo boxes, and moves project values
' between the Project object and the form's controls. Refrigerant and group choices narrow the
' compressor rows through DataTable.Select queries, and the results are copied into
' CompressorGroupRefrigerant. SetData writes Project into the controls, converting from SI to US
' units when the program runs in US units. GetData reads each control back, converting to SI and
' setting NeedSave when a text value changes. LoadData and ReadData fill Project from a project
' file of code and value rows and then refresh the form through SetData. The lists must be filled
' before DefineCombos, which reads them and selects their first entries.
Imports SelbeDor.CoolPack
Imports SelbeDor

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "   Program data and controls"


    ''' <summary>
    ''' Fills seven compressor tables, each from its own named section of a single database file, so
    ''' every table comes from the same file.
    ''' </summary>
    Private Sub LoadCompressors()
        'Opens the compressor database file (*.cdb)
        Dim cdbFiles() As String
        ' Looks only in the cplb folder under ProgDir; if several .cdb files are present, only the
        ' first path returned here is read.
        cdbFiles = IO.Directory.GetFiles(ProgDir & "\cplb", "*.cdb")
        If cdbFiles.Length = 0 Then
            MsgBox("No compressor data files detected - exiting program", MsgBoxStyle.OkOnly, "Error")
            Me.Close()
            ' Exit Sub is still needed after Close, since cdbFiles(0) below would fail on the
            ' empty array.
            Exit Sub
        End If
        Compressor.ReadFromFile(cdbFiles(0), "Compressor")
        CompressorData.ReadFromFile(cdbFiles(0), "CompressorData")
        Motors.ReadFromFile(cdbFiles(0), "Motors")
        OperatingLimits.ReadFromFile(cdbFiles(0), "OperatingLimits")
        OperatingLimitsSpecial.ReadFromFile(cdbFiles(0), "OperatingLimitsSpecial")
        OperatingLimitsAreaCode.ReadFromFile(cdbFiles(0), "OplimitCode")
        CompressorOptions.ReadFromFile(cdbFiles(0), "Options")
    End Sub


    ''' <summary>
    ''' Calls Add once for each Compressor row, in table order; row is typed Object, so row.item is
    ''' resolved by late binding at run time.
    ''' </summary>
    Private Sub DefineRefrigerantList()
        'Define RefrigerantList from Compressor table data
        Dim row As Object
        For Each row In Compressor.Item
            RefrigerantList.Add(CStr(row.item("RefrigerantName")))
        Next
    End Sub


    ''' <summary>
    ''' Same pass as DefineRefrigerantList, but collecting the CompressorGroup column of every
    ''' Compressor row.
    ''' </summary>
    Private Sub DefineCompressorGroupList()
        'Define Compressor List from Compressor table data
        Dim row As Object
        For Each row In Compressor.Item
            CompressorGroupList.Add(CStr(row.item("CompressorGroup")))
        Next
    End Sub


    ''' <summary>
    ''' Rebuilds CompressorGroupList and the group combo from only the Compressor rows of the chosen
    ''' refrigerant, ordered by id; with no refrigerant chosen it falls back to R404A.
    ''' </summary>
    Private Sub DefineCompressorGroupListForRefrigerant()
        'Define Compressor List from Compressor table data
        Dim RefStr As String
        Dim rad As DataRow
        Dim OBJ As Object
        If Refrigerant_combo.SelectedItem Is Nothing Then
            RefStr = "R404A"
        Else
            RefStr = Refrigerant_combo.SelectedItem.ToString
        End If
        ' The refrigerant name is placed inside quotes in a DataTable.Select filter, so it must
        ' match the RefrigerantName column text exactly.
        Dim rws() As DataRow = Compressor.locitems.Select("RefrigerantName = '" & RefStr & "'", "id ASC")
        ' The list is emptied before refilling, so groups from the previously chosen refrigerant
        ' do not remain.
        With CompressorGroupList.Item
            .Clear()
        End With
        For Each rad In rws
            CompressorGroupList.Add(CStr(rad("CompressorGroup")))
        Next
        With CompressorGroup_combo.Items
            .Clear()
            For Each OBJ In CompressorGroupList.Item
                .Add(OBJ.Item("CompressorGroup").ToString)
            Next
        End With
        ' Index 0 must exist, so at least one Compressor row must carry the chosen refrigerant.
        CompressorGroup_combo.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Copies the Compressor rows matching both the chosen group and the chosen refrigerant into
    ''' CompressorGroupRefrigerant and lists their names in Compressor_combo. The previously chosen
    ''' compressor stays selected when it is among the new rows. Returns without change unless both
    ''' a refrigerant and a group are chosen.
    ''' </summary>
    Private Sub CompressorGroupRefrigerantList()
        ' Defines the list of compressors for a given refrigerant and Compressor group
        ' and put to the CompressorGroupRefrigerant table
        ' and copy names as combo box list for the selected refrigerant item
        Dim row As DataRow
        Dim col As DataColumn
        Dim RefStr, CGrStr, CpStr As String

        If Refrigerant_combo.SelectedItem Is Nothing Then Exit Sub
        If CompressorGroup_combo.SelectedItem Is Nothing Then Exit Sub
        RefStr = Refrigerant_combo.SelectedItem.ToString
        CGrStr = CompressorGroup_combo.SelectedItem.ToString
        ' The current name is saved before the combo is cleared, because Items.Clear also drops
        ' the selection.
        If Compressor_combo.SelectedItem Is Nothing Then
            CpStr = ""
        Else
            CpStr = Compressor_combo.SelectedItem.ToString
        End If
        Dim rws() As DataRow = Compressor.locitems.Select("CompressorGroup = '" & CGrStr & "' AND RefrigerantName = '" & RefStr & "'", "id ASC")

        With CompressorGroupRefrigerant


            ' The columns are rebuilt only when their count differs from the Compressor table;
            ' Columns.Add with a name alone creates String columns, so the copied values are held
            ' as text.
            If CompressorGroupRefrigerant.Columns.Count <> Compressor.locitems.Columns.Count Then
                With CompressorGroupRefrigerant
                    .Columns.Clear()
                    For Each col In Compressor.locitems.Columns
                        .Columns.Add(col.ColumnName)
                    Next
                End With
            End If

            ' Old rows are cleared so that only matches for the present group and refrigerant
            ' remain; ItemArray copies values by column position, which is why the column layout
            ' has to line up first.
            .Rows.Clear()
            For Each row In rws
                .Rows.Add(row.ItemArray)
            Next

            Compressor_combo.Items.Clear()
            For n As Integer = 0 To .Rows.Count - 1
                Compressor_combo.Items.Add(.Rows(n)("CompressorName").ToString)
                ' For example, if compressor X was chosen and X also exists in the new row set,
                ' its new position n is selected; with duplicate names the last match wins.
                If .Rows(n)("CompressorName").ToString = CpStr Then
                    Compressor_combo.SelectedIndex = n
                End If
            Next
            ' No match, including an empty saved name, falls back to the first compressor, which
            ' needs at least one matching row.
            If Compressor_combo.SelectedItem Is Nothing Then
                Compressor_combo.SelectedIndex = 0
            End If

        End With
    End Sub


    ''' <summary>
    ''' Same table fill as CompressorGroupRefrigerantList, but filtered by refrigerant alone across
    ''' all groups, and it leaves Compressor_combo untouched.
    ''' </summary>
    Private Sub CompressorRefrigerantList()
        ' Defines the list of compressors for a refrigerant
        ' and put to the CompressorGroupRefrigerant table

        If Refrigerant_combo.SelectedItem Is Nothing Then Exit Sub
        Dim RefStr As String
        RefStr = Refrigerant_combo.SelectedItem.ToString
        Dim rws() As DataRow = Compressor.locitems.Select("RefrigerantName = '" & RefStr & "'", "id ASC")
        ' col is typed Object, so col.ColumnName below is late bound.
        Dim col As Object
        Dim row As DataRow

        With CompressorGroupRefrigerant
            If CompressorGroupRefrigerant.Columns.Count <> Compressor.locitems.Columns.Count Then
                With CompressorGroupRefrigerant
                    .Columns.Clear()
                    For Each col In Compressor.locitems.Columns
                        .Columns.Add(col.ColumnName)
                    Next
                End With
            End If

            .Rows.Clear()
            For Each row In rws
                .Rows.Add(row.ItemArray)
            Next

        End With
    End Sub


    ''' <summary>
    ''' Fills the fixed combos with translated texts whose positions are the stored mode numbers. It
    ''' then fills the refrigerant and group combos from their lists and selects the first entry of
    ''' each.
    ''' </summary>
    Private Sub DefineCombos()
        ' Definition of combo box lists
        Dim rr As DataRow
        Dim S As String
        With CalculationMode_combo.Items
            .Clear()
            ' Position order matters, since SetData and GetData use SelectedIndex directly as
            ' Project.CalcMode.
            .Add(GetLanguageText("SELECTION"))
            .Add(GetLanguageText("SINGLECALC"))
            .Add(GetLanguageText("TABULATION"))
        End With

        With T1Mode_combo.Items
            .Clear()
            ' Index 0 is the suction temperature mode and index 1 the superheat mode, as tested
            ' through Project.T1Mode in SetData and GetData.
            .Add(GetLanguageText("SUCTIONTEMP"))
            .Add(GetLanguageText("SUPERHEAT"))
        End With

        With Power_combo.Items
            .Clear()
            ' The chosen index is stored as Project.PowerSupply, so the order of PowerList defines
            ' those numbers.
            For Each S In PowerList
                .Add(S)
            Next
        End With

        With Subcooling_combo.Items
            .Clear()
            ' Index 0 means dT3 is entered as subcooling and index 1 as liquid temperature,
            ' matching Project.T3Mode.
            .Add(GetLanguageText("LIQUIDSUBCOOLING"))
            .Add(GetLanguageText("LIQUIDTEMPERATURE"))
        End With


        With Refrigerant_combo.Items
            .Clear()
            ' RefrigerantList.Item is iterated as DataRows, and the RefrigerantName column of each
            ' is shown.
            For Each rr In RefrigerantList.Item
                .Add(rr("RefrigerantName").ToString)
            Next
        End With
        ' Selecting index 0 needs at least one refrigerant in the list beforehand.
        Refrigerant_combo.SelectedIndex = 0

        With CompressorGroup_combo.Items
            .Clear()
            For Each rr In CompressorGroupList.Item
                .Add(rr("CompressorGroup").ToString)
            Next
        End With
        ' Likewise needs CompressorGroupList to hold at least one group.
        CompressorGroup_combo.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Writes Project into the controls; temperatures and capacities are held in SI and converted
    ''' for display by FormatNumber when the program uses US units.
    ''' </summary>
    Private Sub SetData()
        'Load data to form
        Dim UnitIsSI As Boolean
        With Project
            Customer_text.Text = .Customer
            Project_text.Text = .Project
            SalesManager_text.Text = .SalesManager
            If ProgOptions.ProgramUnitSystem = UnitSystemTypes.SI Then
                UnitIsSI = True
            Else
                UnitIsSI = False
            End If
            EvapTemp_text.Text = FormatNumber(.TE, 2, UnitTypes.T, UnitIsSI)
            CondTemp_text.Text = FormatNumber(.TC, 2, UnitTypes.T, UnitIsSI)

            T1Mode_combo.SelectedIndex = .T1Mode
            ' In superheat mode the boxes show differences from TE: with TE = -10 and T1 = -2, the
            ' box shows 8 as a temperature difference.
            If .T1Mode = 0 Then
                T1_text.Text = FormatNumber(.T1, 2, UnitTypes.T, UnitIsSI)
                Tevapout_box.Text = FormatNumber(.T1e, 2, UnitTypes.T, UnitIsSI)
            Else
                T1_text.Text = FormatNumber(.T1 - .TE, 2, UnitTypes.dT, UnitIsSI)
                Tevapout_box.Text = FormatNumber(.T1e - .TE, 2, UnitTypes.dT, UnitIsSI)
            End If

            Subcooling_combo.SelectedIndex = .T3Mode
            ' In liquid temperature mode the box shows TC - dT3: with TC = 40 and dT3 = 5 it shows
            ' 35.
            If .T3Mode = 0 Then
                dT3_text.Text = FormatNumber(.dT3, 2, UnitTypes.dT, UnitIsSI)
            Else
                dT3_text.Text = FormatNumber(.TC - .dT3, 2, UnitTypes.T, UnitIsSI)
            End If

            SelectionCapacity_box.Text = FormatNumber(.QEtarget, 2, UnitTypes.Q, UnitIsSI)
            ' The range is passed as UnitTypes.none, so it is never unit converted.
            SelectionRange_box.Text = FormatNumber(.QErange, 2, UnitTypes.none, UnitIsSI)

            CalculationMode_combo.SelectedIndex = .CalcMode
            ' The power supply is set first, as a change of the check box reads every field back.
            Power_combo.SelectedIndex = .PowerSupply
            StandardOP_check.Checked = Project.StandardOp
        End With
    End Sub


    ''' <summary>
    ''' Inside this class, this member is used in place of the Visual Basic FormatNumber function.
    ''' For SI units or UnitTypes.none the value goes unchanged to ToStringDec with Nodec. Otherwise
    ''' it is first converted from SI to US by calcSItoUS for the given unit type.
    ''' </summary>
    Private Function FormatNumber(ByVal value As Double, ByVal Nodec As Integer, ByVal type As UnitTypes, ByVal SIunits As Boolean) As String
        ' Formats data to string and converts units
        Dim res As Double = value
        Select Case type
            Case UnitTypes.none
                FormatNumber = GlobalFunction.ToStringDec(value, Nodec)
            Case Else
                If SIunits Then
                    FormatNumber = GlobalFunction.ToStringDec(value, Nodec)
                Else
                    res = GlobalFunction.calcSItoUS(value, type)
                    FormatNumber = GlobalFunction.ToStringDec(res, Nodec)
                End If
        End Select

    End Function

    ''' <summary>
    ''' Routes the Leave event of all ten text boxes to GetData as text input, so a value is taken
    ''' when focus moves away, not on each keystroke.
    ''' </summary>
    Private Sub GetDataAtLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EvapTemp_text.Leave, dT3_text.Leave, T1_text.Leave, CondTemp_text.Leave, SelectionRange_box.Leave, SelectionCapacity_box.Leave, Tevapout_box.Leave, SalesManager_text.Leave, Project_text.Leave, Customer_text.Leave
        GetData(sender, "T")
    End Sub


    ''' <summary>
    ''' Reads one control back into Project: typ picks the control kind (T for TextBox, C for
    ''' ComboBox, B for CheckBox) and the control's Name string picks the Project member. Renaming a
    ''' control therefore stops its value being taken. Does nothing while StartUp is True.
    ''' </summary>
    Private Sub GetData(ByVal sender As System.Object, ByVal typ As String)
        ' Receives data after leaving controls

        If StartUp = True Then Exit Sub

        Dim superheat As Double
        Dim UnitIsSI As Boolean
        If ProgOptions.ProgramUnitSystem = UnitSystemTypes.SI Then
            UnitIsSI = True
        Else
            UnitIsSI = False
        End If
        Dim liquidTemp As Double

        With Project

            Select Case typ
                Case "T"
                    ' CType throws InvalidCastException if sender is not of the kind that typ
                    ' names.
                    Dim tb As TextBox = CType(sender, TextBox)
                    Dim strnm As String = tb.Name
                    Select Case strnm

                        Case "Customer_text"
                            GetDataString(tb, .Customer)

                        Case "Project_text"
                            GetDataString(tb, .Project)

                        Case "SalesManager_text"
                            GetDataString(tb, .SalesManager)

                        Case "EvapTemp_text"
                            GetDataDouble(tb, .TE, UnitTypes.T, UnitIsSI)
                            ' A changed input clears the old results and redraws the operating
                            ' limits diagram, so results from previous inputs are removed.
                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                        Case "CondTemp_text"
                            GetDataDouble(tb, .TC, UnitTypes.T, UnitIsSI)
                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                        Case "T1_text"
                            If Project.T1Mode = 0 Then ' suction temperature mode
                                GetDataDouble(tb, .T1, UnitTypes.T, UnitIsSI)
                            Else
                                ' The current superheat is passed ByRef so GetDataDouble can
                                ' compare it with the text and set NeedSave. T1 is then rebuilt as
                                ' an absolute value: TE = -10 and a typed 8 give T1 = -2.
                                superheat = .T1 - .TE
                                GetDataDouble(tb, superheat, UnitTypes.dT, UnitIsSI)
                                .T1 = .TE + superheat
                            End If
                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                        Case "Tevapout_box"
                            If Project.T1Mode = 0 Then ' suction temperature mode
                                GetDataDouble(tb, .T1e, UnitTypes.T, UnitIsSI)
                            Else
                                ' Same handling for the evaporator outlet value T1e, which is also
                                ' stored as an absolute temperature.
                                superheat = .T1e - .TE
                                GetDataDouble(tb, superheat, UnitTypes.dT, UnitIsSI)
                                .T1e = .TE + superheat
                            End If
                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                        Case "dT3_text"
                            If Project.T3Mode = 0 Then ' subcooling mode
                                GetDataDouble(tb, .dT3, UnitTypes.dT, UnitIsSI)
                            Else
                                ' dT3 always stays a subcooling: with TC = 40 and a typed liquid
                                ' temperature of 32, dT3 becomes 8.
                                liquidTemp = .TC - .dT3
                                GetDataDouble(tb, liquidTemp, UnitTypes.T, UnitIsSI)
                                .dT3 = .TC - liquidTemp
                            End If

                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                        Case "SelectionCapacity_box"
                            GetDataDouble(tb, .QEtarget, UnitTypes.Q, UnitIsSI)
                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                        Case "SelectionRange_box"
                            GetDataDouble(tb, .QErange, UnitTypes.none, UnitIsSI)
                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                    End Select

                Case "C"
                    ' Combo and check box values go straight into Project without touching
                    ' NeedSave.
                    Dim cb As ComboBox = CType(sender, ComboBox)
                    Dim strnm As String = cb.Name

                    Select Case strnm

                        Case "CalculationMode_combo"
                            .CalcMode = cb.SelectedIndex
                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                        Case "Refrigerant_combo"
                            ' Needs a selected item, as SelectedItem is converted with ToString.
                            .Ref = cb.SelectedItem.ToString
                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                        Case "T1Mode_combo"
                            ' Only the mode changes; T1 and T1e stay stored as absolute
                            ' temperatures, so switching modes does not alter them.
                            .T1Mode = cb.SelectedIndex

                        Case "Power_combo"
                            .PowerSupply = cb.SelectedIndex
                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                        Case "Compressor_combo"
                            .Compressor = cb.SelectedItem.ToString
                            PaintCurrentOperatingLimitsDiagram()
                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                        Case "CompressorGroup_combo"
                            .CompressorGroup = cb.SelectedItem.ToString
                            PaintCurrentOperatingLimitsDiagram()
                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                        Case "Subcooling_combo"
                            .T3Mode = cb.SelectedIndex
                            ClearResultFields()
                            PaintCurrentOperatingLimitsDiagram()

                    End Select

                Case "B"
                    Dim chk As CheckBox = CType(sender, CheckBox)
                    Dim strnm As String = chk.Name
                    Select Case strnm

                        Case "StandardOP_check"
                            .StandardOp = chk.Checked

                    End Select

            End Select
        End With
    End Sub


    ''' <summary>
    ''' Reads every edit control through GetData in a fixed order, text boxes first, and does
    ''' nothing while StartUp is True. Each field that clears results repaints the diagram on its
    ''' own, so one call repaints many times.
    ''' </summary>
    Private Sub GetAllData()
        ' Receives data in all edit controls
        GetData(Customer_text, "T")
        GetData(Project_text, "T")
        GetData(SalesManager_text, "T")
        GetData(EvapTemp_text, "T")
        GetData(CondTemp_text, "T")
        GetData(T1_text, "T")
        GetData(Tevapout_box, "T")
        GetData(dT3_text, "T")
        GetData(SelectionCapacity_box, "T")
        GetData(SelectionRange_box, "T")
        GetData(StandardOP_check, "B")
        GetData(CalculationMode_combo, "C")
        GetData(Refrigerant_combo, "C")
        GetData(T1Mode_combo, "C")
        GetData(Power_combo, "C")
        GetData(Compressor_combo, "C")
        GetData(CompressorGroup_combo, "C")
    End Sub


    ''' <summary>
    ''' Copies the text into value, setting NeedSave only when it differs from the stored string; on
    ''' any exception value becomes an empty string and NeedSave is set.
    ''' </summary>
    Private Sub GetDataString(ByVal tbox As TextBox, ByRef value As String)
        Try
            If value <> tbox.Text Then NeedSave = True
            value = tbox.Text
        Catch ex As Exception
            value = ""
            NeedSave = True
        End Try
    End Sub


    ''' <summary>
    ''' value is held in SI; it is converted to the display unit so it can be compared with the
    ''' parsed text, and the parsed number is converted back to SI before being stored.
    ''' </summary>
    Private Sub GetDataDouble(ByVal tbox As TextBox, ByRef value As Double, ByVal type As UnitTypes, ByVal siunits As Boolean)
        Dim res As Double
        If siunits Then
            res = value
        Else
            res = GlobalFunction.calcSItoUS(value, type)
        End If
        Try
            ' The stored value becomes whatever the text parses to, so any rounding made when the
            ' box was formatted is taken over when the box is left; a difference sets NeedSave.
            If res <> GlobalFunction.ToDouble(tbox.Text) Then NeedSave = True
            res = GlobalFunction.ToDouble(tbox.Text)
        Catch ex As Exception
            ' Any exception during parsing stores 0 in display units, which then goes through the
            ' same conversion to SI, and sets NeedSave.
            res = 0
            NeedSave = True
        End Try
        If siunits Then
            value = res
        Else
            value = GlobalFunction.calcUStoSI(res, type)
        End If
    End Sub


    ''' <summary>
    ''' Stores the combo's index and text, setting NeedSave when the index changes. With nothing
    ''' selected, SelectedItem is Nothing, so ToString throws and the catch sets 0 and an empty
    ''' string.
    ''' </summary>
    Private Sub GetDataCombo(ByVal cbx As ComboBox, ByRef value As Integer, ByRef str As String)
        Try
            If value <> cbx.SelectedIndex Then NeedSave = True
            value = cbx.SelectedIndex
            str = cbx.SelectedItem.ToString
        Catch ex As Exception
            value = 0
            str = ""
            NeedSave = True
        End Try
    End Sub

    ''' <summary>
    ''' Asks for one existing .dca file, starting in ProgDir; a cancelled dialog leaves the current
    ''' file and data untouched.
    ''' </summary>
    Private Sub LoadData()
        ' Load project data from file
        Dim res As DialogResult
        Dim filedlg As OpenFileDialog = New OpenFileDialog

        With filedlg
            .InitialDirectory = ProgDir
            .AddExtension = True
            .CheckFileExists = True
            .DefaultExt = "dca"
            .Filter = "LanriZa project file|*.dca"
            .Multiselect = False
            .Title = "Open LanriZa Project File"
            res = .ShowDialog
        End With

        If res <> DialogResult.OK Then
            Exit Sub
        End If

        ' The file name and flags are set before ReadData, which reads CurFile; NeedSave is reset
        ' because the form will show the freshly loaded data.
        CurFile = filedlg.FileName
        CurFileDefined = True
        NeedSave = False
        ReadData()

    End Sub


    ''' <summary>
    ''' Reads the project table of pcode and pstr rows from CurFile. It selects the key combos in a
    ''' first pass, fills Project in a second, and then refreshes the form.
    ''' </summary>
    Private Sub ReadData()
        ' Rows from an earlier load are cleared before this file is read.
        ProjectFile.locitems.Rows.Clear()
        ProjectFile.ReadFromFile(CurFile, "project")
        ' The mode, refrigerant and group are chosen before the values are taken, as a new
        ' refrigerant resets the operating values and a new group the compressor.
        For Each row As DataRow In ProjectFile.locitems.Rows
            Select Case row("pcode").ToString
                Case "MODE" : CalculationMode_combo.SelectedIndex = CInt(row("pstr"))
                Case "REF" : Refrigerant_combo.SelectedItem = row("pstr").ToString
                Case "COMPRESSORGROUP" : CompressorGroup_combo.SelectedItem = row("pstr").ToString
            End Select
        Next
        Dim code, str As String
        With Project
            ' Codes not listed here are ignored, a code missing from the file leaves the previous
            ' Project value, and a repeated code keeps its last value; CInt and CBool throw on
            ' text they cannot convert.
            For Each row As DataRow In ProjectFile.locitems.Rows
                code = row("pcode").ToString
                str = row("pstr").ToString
                Select Case code
                    Case "CUSTOMER"
                        .Customer = str
                    Case "PROJECT"
                        .Project = str
                    Case "SALESMANAGER"
                        .SalesManager = str
                    Case "MODE"
                        .CalcMode = CInt(str)
                    Case "REF"
                        .Ref = str
                    Case "COMPRESSOR"
                        .Compressor = str
                    Case "COMPRESSORGROUP"
                        .CompressorGroup = str
                    Case "TE"
                        .TE = GlobalFunction.ToDouble(str)
                    Case "TC"
                        .TC = GlobalFunction.ToDouble(str)
                    Case "T1MODE"
                        .T1Mode = CInt(str)
                    Case "T1"
                        .T1 = GlobalFunction.ToDouble(str)
                    Case "T1E"
                        .T1e = GlobalFunction.ToDouble(str)
                    Case "T3MODE"
                        .T3Mode = CInt(str)
                    Case "DT3"
                        .dT3 = GlobalFunction.ToDouble(str)
                    Case "POWERSUPPLY"
                        .PowerSupply = CInt(str)
                    Case "SELECTIONCAP"
                        .QEtarget = GlobalFunction.ToDouble(str)
                    Case "SELECTIONRANGE"
                        .QErange = GlobalFunction.ToDouble(str)
                    Case "STDCALC"
                        .StandardOp = CBool(str)
                End Select
            Next
        End With
        ' The compressor is selected only after both passes, once the first pass has changed the
        ' refrigerant and group selections.
        Compressor_combo.SelectedItem = Project.Compressor
        ' SetData then writes every loaded value into the controls, and SetProgramTitle updates
        ' the title.
        SetData()
        SetProgramTitle()
    End Sub


#End Region

End Class
