' Start-up, language and options handling for the main form. Load hides the form, shows
' StartUpForm and arms a timer whose tick runs LoadProgram. LoadProgram does the start-up in a
' fixed order: options, language table, texts, units, menu, compressor catalogue, lists, project
' defaults and combos. It then reveals the form and arms a second timer that draws the
' operating-limits diagram. Options are rows of opt_code/opt_value that ReadOptions copies into
' ProgOptions and SaveOptions writes back. Language rows map codes to menu items, found by Tag,
' and to control captions.
Imports DataBaseTable
Imports SelbeDor
Imports SelbeDor.CoolPack
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The diagram is redrawn every time the form gains focus, in addition to the delayed paint
    ''' after start-up.
    ''' </summary>
    Private Sub Form1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        PaintCurrentOperatingLimitsDiagram()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono raises Load again when ShowInTaskbar recreates the window in LoadProgram; the
        ' start-up runs once.
        If StartUpForm.IsDisposed Then Exit Sub
        ' The main form stays hidden while the splash form is shown, until LoadProgram makes it
        ' visible again.
        Me.Visible = False
        StartUpForm.Show()
        starttimer.Interval = 500
        ' LoadProgram takes no arguments, so this relies on VB's relaxed delegate conversion. Load
        ' returns at once, and the heavy start-up runs from the message loop about 500 ms later.
        AddHandler starttimer.Tick, AddressOf LoadProgram
        starttimer.Start()
    End Sub
    Private Sub LoadProgram()
        ' The timer is stopped first so that the tick runs LoadProgram only once.
        starttimer.Stop()


        StartUp = True
        CurFileDefined = False
        CurFile = ""
        NeedSave = False
        ' ProgDir is the working directory at start-up, not the executable's folder. opt.dco and
        ' language.dcl are resolved against it.
        ProgDir = CurDir()
        ' Options must be read before GetLanguageTable, because the language names it loads come
        ' from ProgOptions.
        ReadOptions()
        GetLanguageTable()
        SetLanguageTexts()
        SetUnitTexts()
        ' InitializeMenu enumerates LanguageNames, which GetLanguageTable has just filled.
        InitializeMenu()
        LoadCompressors()
        ' Without a catalogue LoadCompressors has closed the form, and the start ends here.
        If IsDisposed Then Exit Sub
        DefineRefrigerantList()
        DefineCompressorGroupListForRefrigerant()
        ' InitializeProject reads Compressor.Item(0), so it needs a catalogue with at least one
        ' row from LoadCompressors.
        InitializeProject()
        DefineCombos()
        SetData()
        StartUpForm.Close()
        StartUp = False
        Me.Visible = True
        ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
        SetProgramTitle()
        startpainttimer.Interval = 500
        ' The first diagram paint is delayed a further 500 ms, until after the form has been
        ' shown.
        AddHandler startpainttimer.Tick, AddressOf PaintAfterLoad
        startpainttimer.Start()


    End Sub
    Private Sub PaintAfterLoad()
        startpainttimer.Stop()
        PaintCurrentOperatingLimitsDiagram()
    End Sub
    Private Sub ReadOptions()
        Dim opt_code As String
        ' Codes not matched below are ignored, and a repeated code lets its later row win. CInt
        ' throws on a non-numeric value, and nothing here catches it.
        ProgramOptions.ReadFromFile(ProgDir & "\opt.dco", "options")
        Dim opt_value As String
        Dim tmp As Object
        With ProgOptions
            For Each tmp In ProgramOptions.Item
                opt_code = tmp.Item("opt_code").ToString
                opt_value = tmp.Item("opt_value").ToString
                Select Case opt_code
                    Case "PROGLANG_S"
                        .ProgramLanguage_string = opt_value
                    Case "PROGLANG_I"
                        .ProgramLanguage = CInt(opt_value)
                    Case "PRINTLANG_S"
                        .PrintOutLanguage_string = opt_value
                    Case "PRINTLANG_I"
                        .PrintOutLanguage = CInt(opt_value)
                    Case "PROGUNIT_S"
                        .ProgramUnitSystem_string = opt_value
                    Case "PROGUNIT_I"
                        .ProgramUnitSystem = CInt(opt_value)
                    Case "PRINTUNIT_S"
                        .PrintOutUnitSystem_string = opt_value
                    Case "PRINTUNIT_I"
                        .PrintOutUnitSystem = CInt(opt_value)
                    Case "EVAPSAT"
                        .EvapSaturation = CInt(opt_value)
                    Case "CONDSAT"
                        .CondSaturation = CInt(opt_value)
                End Select
            Next
        End With
    End Sub
    Private Sub SaveOptions()
        Dim opt_code As String
        Dim opt_value As String
        Dim tmp As Object
        With ProgOptions
            ' Only rows already present in the table read at start-up are updated. A code missing
            ' from opt.dco is never added.
            For Each tmp In ProgramOptions.Item
                opt_code = tmp.Item("opt_code").ToString
                opt_value = tmp.Item("opt_value").ToString
                Select Case opt_code
                    Case "PROGLANG_S"
                        opt_value = .ProgramLanguage_string
                    Case "PROGLANG_I"
                        opt_value = .ProgramLanguage.ToString
                    Case "PRINTLANG_S"
                        opt_value = .PrintOutLanguage_string
                    Case "PRINTLANG_I"
                        opt_value = .PrintOutLanguage.ToString
                    Case "PROGUNIT_S"
                        opt_value = .ProgramUnitSystem_string
                    Case "PROGUNIT_I"
                        opt_value = .ProgramUnitSystem.ToString
                    Case "PRINTUNIT_S"
                        opt_value = .PrintOutUnitSystem_string
                    Case "PRINTUNIT_I"
                        opt_value = .PrintOutUnitSystem.ToString
                    Case "EVAPSAT"
                        opt_value = .EvapSaturation.ToString
                    Case "CONDSAT"
                        opt_value = .CondSaturation.ToString
                End Select
                ' A row whose code matches no case is written back with the value it had.
                tmp.Item("opt_value") = opt_value
            Next
        End With
        ' The whole table is written back to the same file it was read from.
        ProgramOptions.WriteToFile(ProgDir & "\opt.dco", "options")
    End Sub
    ''' <summary>
    ''' Refrigerant, compressor and group defaults are all taken from the first catalogue row, so
    ''' that row decides the initial selection.
    ''' </summary>
    Private Sub InitializeProject()
        With Project
            .Customer = "" ' customer name
            .Project = ""
            .SalesManager = ""
            .CalcMode = CalculationModeItems.Selection
            .Ref = Compressor.Item(0).Item("RefrigerantName").ToString
            .Compressor = Compressor.Item(0).Item("CompressorName").ToString ' Name of selected compressor
            .CompressorGroup = Compressor.Item(0).Item("CompressorGroup").ToString
            .TE = 0
            .TC = 40
            .StandardOp = True 'performance based on standard operating condition.
            .T1Mode = 0
            .T1 = 20
            .T1e = 20
            .dT3 = 0
            .PowerSupply = 0
            .QEtarget = 5  'selected evaporating capacity
            .QErange = 20
        End With
        ' Resetting CurFile and CurFileDefined makes the next save treat the project as a new,
        ' unnamed file.
        ATEXinfo_but.Visible = False
        CurFile = ""
        CurFileDefined = False
    End Sub
    Private Sub InitializeMenu()
        ' create additional menu items 

        With MainMenu1.MenuItems(2)
            Dim m As System.Windows.Forms.MenuItem
            Dim tmp As Object
            ' One item is added per language row under the third top-level menu. For example,
            ' kolonne "english" gives the Tag "LANGUAGE_ENGLISH". All of these items share one
            ' click handler.
            For Each tmp In LanguageNames.Item
                m = New MenuItem
                m.Text = tmp.item("kolonne")
                m.Tag = "LANGUAGE_" & CStr(tmp.item("kolonne")).ToUpper
                AddHandler m.Click, AddressOf IDM_LANGUAGE_click

                .MenuItems.Add(m)
            Next
        End With
    End Sub
    ''' <summary>
    ''' The search looks at top-level items and one level of their submenus, and stops at the first
    ''' Tag match. A tag that is not found leaves the menus unchanged without any error.
    ''' </summary>
    Private Sub SetMenuItem(ByVal tag As String, ByVal text As String)
        With MainMenu1
            For Each tmp As MenuItem In .MenuItems
                If Not tmp.Tag Is Nothing Then
                    If tmp.Tag.ToString = tag Then
                        tmp.Text = text
                        Exit Sub
                    End If
                End If
                For Each tmp2 As MenuItem In tmp.MenuItems
                    If Not tmp2.Tag Is Nothing Then
                        If tmp2.Tag.ToString = tag Then
                            tmp2.Text = text
                            Exit Sub
                        End If
                    End If
                Next
            Next
        End With
    End Sub
    Private Sub GetLanguageTable()
        LanguageNames.ReadFromFile(ProgDir & "\language.dcl", "languages")
        ' Program and print-out languages are loaded separately from the same file, so they can
        ' differ.
        ProgramLanguage.GetLanguage(ProgOptions.ProgramLanguage_string, ProgDir & "\language.dcl")
        PrintOutLanguage.GetLanguage(ProgOptions.PrintOutLanguage_string, ProgDir & "\language.dcl")

    End Sub
    Private Sub SetLanguageTexts()
        ' Column 1 holds the text code and column 2 the translated text. The Try around each row
        ' keeps one bad row from stopping the rest.
        For Each tmp As System.Data.DataRow In ProgramLanguage.Item
            Dim text As String
            Try
                'Text
                text = tmp(2).ToString
                Select Case tmp(1).ToString
                    Case "FILE"
                        SetMenuItem("IDM_FILE", text)
                    Case "NEW"
                        SetMenuItem("IDM_FILE_NEW", text)
                    Case "OPEN"
                        SetMenuItem("IDM_FILE_OPEN", text)
                    Case "SAVE"
                        SetMenuItem("IDM_FILE_SAVE", text)
                    Case "SAVEAS"
                        SetMenuItem("IDM_FILE_SAVEAS", text)
                    Case "PRINT"
                        SetMenuItem("IDM_FILE_PRINT", text)
                    Case "EXIT"
                        SetMenuItem("IDM_FILE_EXIT", text)
                    Case "HELP"
                        SetMenuItem("IDM_HELP", text)
                    Case "OPTIONS"
                        SetMenuItem("IDM_TOOLS_OPTIONS", text)
                    Case "ABOUT"
                        SetMenuItem("IDM_HELP_ABOUT", text)
                    Case "ABOUTLANRIZA"
                        ' This item is addressed by position, the second entry of the second
                        ' top-level menu, not by Tag. Reordering the menu changes which item gets
                        ' this text.
                        MainMenu1.MenuItems(1).MenuItems(1).Text = text
                    Case "LANRIZA"
                    Case "PROJECT"
                        Project_label.Text = text
                    Case "CUSTOMER"
                        Customer_label.Text = text
                    Case "SALESMANAGER"
                        SalesManager_label.Text = text
                    Case "CALCULATIONMODE"
                        CalculationMode_label.Text = text
                    Case "OPERATINGCONDITIONS"
                        OperatingCondition_group.Text = text
                    Case "REFRIGERANT"
                        Refrigerant_label.Text = text
                    Case "EVAPORATINGTEMP"
                        EvaporatingTemperature_label.Text = text
                    Case "CONDENSINGTEMP"
                        CondensingTemperature_label.Text = text
                    Case "POWERSUPPLY"
                        PowerSupply_label.Text = text
                    Case "OPLIMITDOUBLECLICK"
                        OperatingLimitClick_label.Text = text
                    Case "EVAPORATOROUTLET"
                        ' EVAPORATOROUTLET and EVAPORATORSUPERHEAT both target
                        ' EvaporatorOutlet_label. The label keeps whichever text matches T1Mode
                        ' when this runs, and other T1Mode values leave it untouched.
                        If Project.T1Mode = 0 Then
                            EvaporatorOutlet_label.Text = text
                        End If
                    Case "EVAPORATORSUPERHEAT"
                        If Project.T1Mode = 1 Then
                            EvaporatorOutlet_label.Text = text
                        End If

                    Case "STANDARDCONDITION"
                        StandardOP_check.Text = text
                    Case "ACCESSORIES"
                        CompressorAccessories_but.Text = text
                    Case "COMPRESSORPIC"
                        CompressorSize_but.Text = text
                    Case "SELECTIONCAPACITY"
                        SelectionCapacity_label.Text = text
                    Case "SELECTIONRANGE"
                        SelectionRange_label.Text = text
                    Case "CALCULATE"
                        Calculate_but.Text = text
                    Case "COMPRESSOR"
                        CompressorName_label.Text = text
                    Case "R407CINFO"
                        R407Cinfo_but.Text = text
                    Case "ATEXINFO"
                        ATEXinfo_but.Text = text
                    Case "LANGUAGE"
                        SetMenuItem("IDM_QUESTION", text)
                End Select
            Catch

            End Try
        Next
    End Sub
    Private Sub SetUnitTexts()
        ' The chosen array needs at least three entries. Entry 0 is used for TE and TC, entry 1
        ' for the alternate T1 labels and dT3, and entry 2 for QE.
        Dim tmp() As String
        ' SI selects SIunits; any other value selects USunits.
        Select Case ProgOptions.ProgramUnitSystem
            Case UnitSystemTypes.SI
                tmp = SIunits
            Case Else
                tmp = USunits
        End Select
        TEunit_label.Text = tmp(0)
        TCunit_label.Text = tmp(0)

        ' T1Mode 0 takes entry 0, and any other value takes entry 1, for both the dT1 and
        ' evaporator-outlet unit labels.
        Select Case Project.T1Mode
            Case 0
                dT1unit_label.Text = tmp(0)
                TevaoutUnit_label.Text = tmp(0)
            Case Else
                dT1unit_label.Text = tmp(1)
                TevaoutUnit_label.Text = tmp(1)

        End Select
        ' T3Mode maps the other way round from T1Mode: 0 gives entry 1 and 1 gives entry 0. Any
        ' other value leaves dT3unit_label unchanged.
        Select Case Project.T3Mode
            Case 0
                dT3unit_label.Text = tmp(1)
            Case 1
                dT3unit_label.Text = tmp(0)
        End Select
        QEunit_label.Text = tmp(2)

    End Sub

End Class
