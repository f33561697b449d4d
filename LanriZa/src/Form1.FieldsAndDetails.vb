' Keeps the main form's input fields in step with Project.CalcMode and Project.StandardOp, shows
' the selected result's compressor data and options, and handles the accessory, info-document and
' database-update commands. CalculationModeFieldActivate always ends by calling
' StandardOpModeFieldActivate, and both read and write the shared Project settings. Selecting a
' node in Result_tree sets ActCalcResult, finds the matching CompressorGroupRefrigerant row, and
' passes it to CheckOperatingLimits and DisplayDetails. The accessories button reads
' ActCalcResult, so a result must be selected first. Paint events on the operating-limits pictures
' go through a 50 ms timer before the diagram is redrawn.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private StartUpForm As New Startup_frm
    Private RefCalc As New RefrigerantCalc_cls
    ''' <summary>
    ''' Table with the columns text, value and unit, bound to Detail_grid. DisplayDetails adds the
    ''' columns only when the table has none, and clears the rows on every call.
    ''' </summary>
    Public detail As New DataTable
    ''' <summary>
    ''' Table with the columns code, text and std. DisplayDetails refills it for each selected
    ''' compressor.
    ''' </summary>
    Public optionlist As New DataTable
    Private starttimer As New Timer
    Private startpainttimer As New Timer

    ''' <summary>
    ''' Selection mode takes a target capacity and range and hides the compressor pickers.
    ''' SingleCalc and Tabulation show the pickers and the standard-power labels instead, and
    ''' Tabulation also locks the evaporating and condensing temperatures. A CalcMode outside these
    ''' three cases leaves every control as it was.
    ''' </summary>
    Private Sub CalculationModeFieldActivate()
        ' attiva o disabilita i campi a seconda della modalità di calcolo
        Select Case Project.CalcMode
            Case CalculationModeItems.Selection
                ' modo selezione
                SelectionCapacity_box.Enabled = True : SelectionCapacity_label.Enabled = True
                SelectionRange_box.Enabled = True : SelectionRange_label.Enabled = True
                Compressor_combo.Enabled = False : Compressor_combo.Visible = False
                CompressorGroup_combo.Enabled = False : CompressorGroup_combo.Visible = False
                CompressorName_label.Enabled = False : CompressorName_label.Visible = False
                EvapTemp_text.Enabled = True : CondTemp_text.Enabled = True
                StandardPower_label.Visible = False
                StandardPower2_label.Visible = False
                StdPower_label.Visible = False
            Case CalculationModeItems.SingleCalc
                ' modo selezione compressore
                SelectionCapacity_box.Enabled = False : SelectionCapacity_label.Enabled = False
                SelectionRange_box.Enabled = False : SelectionRange_label.Enabled = False
                Compressor_combo.Enabled = True : Compressor_combo.Visible = True
                CompressorGroup_combo.Enabled = True : CompressorGroup_combo.Visible = True
                CompressorName_label.Enabled = True : CompressorName_label.Visible = True
                EvapTemp_text.Enabled = True : CondTemp_text.Enabled = True
                StandardPower_label.Visible = True
                StandardPower2_label.Visible = True
                StdPower_label.Visible = True
            Case CalculationModeItems.Tabulation
                ' modo analisi limiti di impiego
                SelectionCapacity_box.Enabled = False : SelectionCapacity_label.Enabled = False
                SelectionRange_box.Enabled = False : SelectionRange_label.Enabled = False
                Compressor_combo.Visible = True : Compressor_combo.Enabled = True
                CompressorGroup_combo.Visible = True : CompressorGroup_combo.Enabled = True
                CompressorName_label.Visible = True : CompressorName_label.Enabled = True
                EvapTemp_text.Enabled = False : CondTemp_text.Enabled = False
                StandardPower_label.Visible = True
                StandardPower2_label.Visible = True
                StdPower_label.Visible = True
        End Select

        ' Runs last so that the standard-operation rules can override the T1Mode and Subcooling
        ' settings of the mode just chosen.
        StandardOpModeFieldActivate()
    End Sub

    ''' <summary>
    ''' With StandardOp off, the superheat and subcooling inputs are editable, except that
    ''' Tabulation forces T1Mode 1 and T3Mode 0 and locks both combos. With StandardOp on, fixed
    ''' values are written into Project, shown through SetData, and all of those inputs are
    ''' disabled.
    ''' </summary>
    Private Sub StandardOpModeFieldActivate()
        'attiva o disabilita i campi a seconda 
        'se in standard operation mode

        Select Case Project.StandardOp
            Case False
                T1_text.Enabled = True
                dT1unit_label.Enabled = True
                EvaporatorOutlet_label.Enabled = True
                Tevapout_box.Enabled = True
                TevaoutUnit_label.Enabled = True
                dT3_text.Enabled = True
                dT3unit_label.Enabled = True
                If Project.CalcMode = CalculationModeItems.Tabulation Then
                    Project.T1Mode = 1
                    Project.T3Mode = 0
                    T1Mode_combo.SelectedIndex = 1
                    Subcooling_combo.SelectedIndex = 0
                    T1Mode_combo.Enabled = False
                    Subcooling_combo.Enabled = False
                    SetLanguageTexts()
                Else
                    T1Mode_combo.Enabled = True
                    Subcooling_combo.Enabled = True
                End If

            Case True
                Project.T1Mode = 0
                ' A refrigerant name without "/" splits into one part and gets T1 = 20. Any "/"
                ' gives two or more parts and T1 = -20.
                Dim Mixed() As String = Refrigerant_combo.SelectedItem.ToString.Split("/".ToCharArray)
                If Mixed.Length < 2 Then
                    Project.T1 = 20
                Else
                    Project.T1 = -20
                End If
                Project.dT3 = 0
                ' Project is updated first and SetData then shows it on the form, so the combo
                ' index read next from Project.T1Mode is 0.
                SetData()
                T1Mode_combo.SelectedIndex = Project.T1Mode
                T1Mode_combo.Enabled = False : T1_text.Enabled = False : dT1unit_label.Enabled = False : EvaporatorOutlet_label.Enabled = False
                Tevapout_box.Enabled = False : TevaoutUnit_label.Enabled = False : Subcooling_combo.Enabled = False : dT3_text.Enabled = False : dT3unit_label.Enabled = False

        End Select

    End Sub

    ''' <summary>
    ''' Finds the DataRow behind the chosen node, stores it as the current result, and shows the
    ''' limits check, details and ASERCOM logo for the matching compressor.
    ''' </summary>
    Private Sub Result_tree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Result_tree.AfterSelect
        ' selezione di un item nel result tree
        Dim row As DataRow
        Dim sel As DataRow = Nothing
        Dim code As String

        ' The diagram is cleared before any early exit, so an empty or placeholder selection
        ' leaves the operating-limits picture blank.
        ClearOperatingLimitsPic()
        If Result_tree.SelectedNode Is Nothing Then Exit Sub
        ' A node without a Tag uses its parent's DataRow. A root node without a Tag is ignored.
        If Result_tree.SelectedNode.Tag Is Nothing Then
            'è stato selezionato il parent node
            If Result_tree.SelectedNode.Parent Is Nothing Then Exit Sub
            row = Result_tree.SelectedNode.Parent.Tag
        Else
            'è stato selezionato un child node
            If Result_tree.SelectedNode.Text = "No compressors found" Then Exit Sub
            row = Result_tree.SelectedNode.Tag
        End If
        ' ActCalcResult is set before the lookup, so the accessories button uses this row even if
        ' no compressor matches below.
        ActCalcResult = row

        ' ricerca il compressore e visualizza
        For Each cmp As Object In CompressorGroupRefrigerant.Rows
            If cmp.item("Compressorname") = row.Item("CompressorName") Then
                sel = cmp
                Exit For
            End If
        Next
        ASERCOM_pic.Image = Nothing
        If Not sel Is Nothing Then
            code = ""
            ' code starts empty, is passed to CheckOperatingLimits, and then goes on to
            ' DisplayDetails.
            CheckOperatingLimits(sel, True, code)
            DisplayDetails(sel, code)
        End If

        ' AndAlso skips the certASERCOM read when sel is Nothing. Because the picture was already
        ' cleared, a missing or uncertified compressor shows no logo.
        If Not sel Is Nothing AndAlso sel.Item("certASERCOM") = True Then
            ASERCOM_pic.Image = System.Drawing.Image.FromStream(IO.File.OpenRead(ProgDir & "\pic\ASERCOM.jpg"))
        End If

    End Sub

    ''' <summary>
    ''' Clears the tree, the selection, the grid and the logo together, so that ActCalcResult does
    ''' not outlive the nodes it came from.
    ''' </summary>
    Private Sub ClearResultFields()
        Result_tree.Nodes.Clear()
        Result_tree.SelectedNode = Nothing
        ActCalcResult = Nothing
        Detail_grid.DataSource = Nothing
        ASERCOM_pic.Image = Nothing
    End Sub

    ''' <summary>
    ''' Looks up the compressor's data row by name and writes one text/value/unit line per property
    ''' into detail. It writes one code/text/std line per option into optionlist, then binds detail
    ''' to Detail_grid.
    ''' </summary>
    Private Sub DisplayDetails(ByVal cmprow As DataRow, ByVal AreaCode As String)
        'Visualizza i dettagli dei compressori selezionati
        Dim op() As DataRow
        ' A single three-slot buffer is reused. Rows.Add copies its current values into a new row
        ' before the next overwrite.
        Dim oneline() As String = New String(2) {}
        Dim optionrows() As DataRow
        Dim value As Double

        op = CompressorData.locitems. _
        Select("CompressorName = '" & cmprow.Item("CompressorName").ToString & "'", "id ASC")
        ' Exactly one data row is required. Zero or several rows show a message and return before
        ' detail is cleared, so the grid keeps the previous compressor's lines.
        If op.Length <> 1 Then
            MsgBox("Compressor data found " & op.Length.ToString & " rows", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        If detail.Columns.Count = 0 Then
            detail.Columns.Add("text")
            detail.Columns.Add("value")
            detail.Columns.Add("unit")
        End If
        detail.Rows.Clear()
        With op(0)
            oneline(0) = GetLanguageText("CYLINDERS")
            oneline(1) = .Item("Cylinders").ToString
            oneline(2) = ""
            detail.Rows.Add(oneline)
            oneline(0) = GetLanguageText("BORE")
            oneline(1) = .Item("Bore").ToString
            oneline(2) = "mm"
            detail.Rows.Add(oneline)
            oneline(0) = GetLanguageText("STROKE")
            oneline(1) = .Item("Stroke").ToString
            oneline(2) = "mm"
            detail.Rows.Add(oneline)
            ' PowerSupply is an index into PowerList: 0 and 1 are the 50 Hz supplies, and 2 to 4
            ' are the 60 Hz ones. For example, 3 ("380-420 V / 3 / 60 Hz") shows SweptVolume60Hz.
            ' Any other value matches neither case, and the row keeps the text and value left over
            ' from the stroke line.
            Select Case Project.PowerSupply
                Case 0, 1
                    oneline(0) = GetLanguageText("SWEPTVOL") & " (50Hz)"
                    value = .Item("SweptVolume50Hz")
                    ' Rounds to one decimal, for example 48.27 becomes 48.3. Math.Round rounds
                    ' exact halves to the even digit.
                    value = Math.Round(value, 1)
                    oneline(1) = value.ToString()
                Case 2, 3, 4
                    oneline(0) = GetLanguageText("SWEPTVOL") & " (60Hz)"
                    value = .Item("SweptVolume60Hz")
                    value = Math.Round(value, 1)
                    oneline(1) = value.ToString()
            End Select
            oneline(2) = "m3/hr"
            detail.Rows.Add(oneline)
            oneline(0) = GetLanguageText("SUCTIONVALVE")
            oneline(1) = .Item("SuctionValve").ToString
            oneline(2) = "mm"
            detail.Rows.Add(oneline)
            oneline(0) = GetLanguageText("DISCHARGEVALVE")
            oneline(1) = .Item("DischargeValve").ToString
            oneline(2) = "mm"
            detail.Rows.Add(oneline)
            oneline(0) = GetLanguageText("OILCHARGE")
            value = .Item("OilCharge")
            value = Math.Round(value, 1)
            oneline(1) = value.ToString()
            oneline(2) = "kg"
            detail.Rows.Add(oneline)
            oneline(0) = GetLanguageText("NETWEIGHT")
            value = .Item("Netweight")
            value = Math.Round(value, 1)
            oneline(1) = value.ToString
            oneline(2) = "kg"
            detail.Rows.Add(oneline)
        End With

        ' Sorted by id like the data lookup, so the options keep the database order.
        optionrows = CompressorOptions.locitems. _
        Select("CompressorName = '" & cmprow.Item("CompressorName").ToString & "'", "id ASC")

        If optionlist.Columns.Count = 0 Then
            optionlist.Columns.Add("code")
            optionlist.Columns.Add("text")
            optionlist.Columns.Add("std")
        End If
        optionlist.Rows.Clear()
        For Each row As DataRow In optionrows
            oneline(0) = row.Item("OptionCode")
            oneline(1) = GetLanguageText("OPTION_" & row.Item("OptionCode").ToString)
            ' OptionStandard True shows the STANDARD text, and any other value shows OPTIONAL.
            If row.Item("OptionStandard") = True Then
                oneline(2) = GetLanguageText("STANDARD")
            Else
                oneline(2) = GetLanguageText("OPTIONAL")
            End If
            optionlist.Rows.Add(oneline)
        Next

        ' Column indexes 0 to 2 are text, value and unit, in the order they were added to detail.
        With Detail_grid
            .DataSource = detail
            .Columns(0).Width = 140
            .Columns(1).Width = 60
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).Width = 50
        End With
    End Sub

    ''' <summary>
    ''' GetAllData runs first so that Project.StandardOp holds the new checkbox state before the
    ''' fields are switched. Mono raises CheckStateChanged only for a click, CheckedChanged also
    ''' when SetData sets Checked, as Windows raises both.
    ''' </summary>
    Private Sub StandardOP_check_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardOP_check.CheckedChanged
        'abilitare o diabilitare input data secondo modalità
        GetAllData()
        StandardOpModeFieldActivate()
    End Sub

    ''' <summary>
    ''' Builds a text/std/code table of the current result's options and shows it in Accessories_frm
    ''' as a modal dialog.
    ''' </summary>
    Private Sub CompressorAccessories_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompressorAccessories_but.Click
        ' Returns at once when no option rows are loaded at all.
        If CompressorOptions.locitems.Rows.Count = 0 Then Exit Sub

        Dim AccPage As New Accessories_frm
        Dim acc As New DataTable
        Dim oneline() As String = New String(2) {}

        acc.Columns.Add("text")
        acc.Columns.Add("std")
        acc.Columns.Add("code")
        ' ActCalcResult is Nothing until a tree node is chosen. Reading it then throws, and the
        ' Catch turns that into a silent return.
        Try
            AccPage.compressor = ActCalcResult.Item("CompressorName").ToString
        Catch
            Exit Sub
        End Try
        For Each row As DataRow In CompressorOptions.locitems. _
        Select("CompressorName = '" & ActCalcResult.Item("CompressorName") & "'", "id ASC")
            oneline(0) = GetLanguageText("OPTION_" & row.Item("OptionCode"))
            ' Codes that start with "N" show an empty status instead of STANDARD or OPTIONAL.
            If CStr(row.Item("OptionCode")).Substring(0, 1) = "N" Then
                oneline(1) = ""
            Else
                If row.Item("OptionStandard") = True Then
                    oneline(1) = GetLanguageText("STANDARD")
                Else
                    oneline(1) = GetLanguageText("OPTIONAL")
                End If
            End If
            oneline(2) = row.Item("OptionCode")
            acc.Rows.Add(oneline)
        Next
        AccPage.acc = acc
        ' ShowDialog blocks until the dialog closes. A form shown modally is not disposed on
        ' close, hence the explicit Dispose.
        AccPage.ShowDialog()
        AccPage.Dispose()
        ' Update paints the main-form controls the dialog covered right away, without waiting for
        ' the message loop.
        Detail_grid.Update()
        ASERCOM_pic.Update()
        OperatingLimits_pic.Update()
        OperatingLimitsLegend_pic.Update()

    End Sub

    ''' <summary>
    ''' Starts, through the shell, the R407C document of each LanguageNames row whose kolonne equals
    ''' the current program language. Any failure, such as a missing file, is swallowed.
    ''' </summary>
    Private Sub R407Cinfo_but_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles R407Cinfo_but.Click

        Try
            For Each language As Object In LanguageNames.Item
                If language.item("kolonne") = ProgOptions.ProgramLanguage_string Then
                    System.Diagnostics.Process.Start(ProgDir & "\R407Cinfo\" & language.item("R407Cdoc"))
                End If
            Next
        Catch objException As Exception
            ' Do nothing
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup as the R407C button, using the ATEXdoc column and the ATEXinfo folder.
    ''' </summary>
    Private Sub ATEXinfo_but_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ATEXinfo_but.Click
        Try
            For Each language As Object In LanguageNames.Item
                If language.item("kolonne") = ProgOptions.ProgramLanguage_string Then
                    System.Diagnostics.Process.Start(ProgDir & "\ATEXinfo\" & language.item("ATEXdoc"))
                End If
            Next
        Catch objException As Exception
            ' Do nothing
        End Try
    End Sub


#Region " graficamento limiti operativi"
    ' variables for paintevent
    Private paintdelay As New Timer

    ''' <summary>
    ''' A Paint on either picture enables the timer. Paints that arrive while it is already running
    ''' add no extra redraw, and the first tick draws once.
    ''' </summary>
    Private Sub OpLimit_RePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles OperatingLimits_pic.Paint, OperatingLimitsLegend_pic.Paint

        paintdelay.Interval = 50
        ' The handler is taken off first, so the timer holds it once and each tick redraws once.
        RemoveHandler paintdelay.Tick, AddressOf Repaint
        AddHandler paintdelay.Tick, AddressOf Repaint
        paintdelay.Start()

    End Sub

    Private Sub Repaint(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stopping the timer first makes each start give exactly one redraw.
        paintdelay.Stop()
        PaintCurrentOperatingLimitsDiagram()
    End Sub

#End Region

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Resets Project's operating values to defaults chosen from the refrigerant name, then shows
    ''' them with SetData. A name without "_" gets TE 0, TC 40, T1Mode 0 and T1/T1e 20. A name with
    ''' "_" gets TE -30, TC 0, T1Mode 1 and T1/T1e -20. Both set StandardOp True and dT3 0. The
    ''' split here is on "_", not the "/" used in StandardOpModeFieldActivate.
    ''' </summary>
    Private Sub ReinitializeOpValue()
        Dim Mixed() As String = Refrigerant_combo.SelectedItem.ToString.Split("_".ToCharArray)
        If Mixed.Length < 2 Then
            Project.TE = 0 : Project.TC = 40 : Project.StandardOp = True
            Project.T1Mode = 0 : Project.T1 = 20 : Project.T1e = 20 : Project.dT3 = 0
        Else
            Project.TE = -30 : Project.TC = 0 : Project.StandardOp = True
            Project.T1Mode = 1 : Project.T1 = -20 : Project.T1e = -20 : Project.dT3 = 0
        End If
        SetData()
    End Sub

    ''' <summary>
    ''' Copies a user-chosen file over compressor_hfc_hcfc.cdb in the cplb folder under the path
    ''' from cercapath, then offers to exit.
    ''' </summary>
    Private Sub IDM_HELP_UPDATE_DB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDM_HELP_UPDATE_DB.Click
        'download of a new database ('cdb' file)
        Dim Dia As New OpenFileDialog

        With Dia
            .CheckFileExists = True
            .Filter = "Tutti i File|*.*|File (*.cdb)|*.cdb"
            ' FilterIndex is 1-based, so 2 preselects the *.cdb filter.
            .FilterIndex = 2
            .Title = GetLanguageText("SELECT_NEWDATABASE")
            ' Mostra la finestra di dialogo e se l'utente fa clic su OK 
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    Dim target As String = cercapath() & "\cplb\compressor_hfc_hcfc.cdb"

                    ' Overwrites any existing file. On Yes the application exits, and on No it
                    ' keeps running.
                    IO.File.Copy(.FileName, target, True)

                    If MsgBox(GetLanguageText("MSG_UPDATE_DB"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Application.Exit()
                    End If
                Catch ex As Exception
                    ' Errors from both the registry lookup in cercapath and the copy end up here.
                    MsgBox(GetLanguageText("APP_ERROR") + vbNewLine _
                      + GetLanguageText("ERROR_UPDATE_DB"), _
                      MsgBoxStyle.Critical)
                End Try
            End If
        End With

    End Sub

    ''' <summary>
    ''' Returns the registry "Path" value for LanriZa.exe without its last segment. For example,
    ''' "C:\Prog\LanriZa" gives "C:\Prog". A trailing "\" leaves the path whole:
    ''' "C:\Prog\LanriZa\" gives "C:\Prog\LanriZa".
    ''' </summary>
    Private Function cercapath() As String

        Dim CurFolder As String
        Dim fullpath As String

        ' inizializza la RegistryKey
        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\LanriZa.exe")
        ' OpenSubKey returns Nothing when the App Paths key is missing, so the next call throws.
        ' The Try in the update handler catches that.
        fullpath = regKey.GetValue("Path")
        regKey.Close()

        Dim DirAppo As String() = fullpath.Split("\")
        If DirAppo.Length > 0 Then
            DirAppo(DirAppo.Length - 1) = Nothing

            ' Join takes Length - 1 parts, which drops the last segment. For example,
            ' "C:\Prog\LanriZa" splits into 3 parts and the first 2 are joined.
            CurFolder = String.Join("\", DirAppo, 0, DirAppo.Length - 1)
        End If

        Return CurFolder
    End Function
End Class
