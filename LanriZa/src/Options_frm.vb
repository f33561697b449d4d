''' <summary>
''' Shows a dialog for choosing the program and printout language and unit system. The caller sets
''' Options before showing it. On load the combos are filled from the language table and the SI/US
''' list, with the current choices preselected. On OK the Get functions copy the chosen values into
''' locOptions and report whether anything differed, which sets DataChanged. Options is then set to
''' locOptions and the dialog returns OK, while Cancel only closes with a Cancel result.
''' </summary>
Public Class Options_frm
    Public Options As Options_cls
    ''' <summary>
    ''' Working options that the Get functions write into; taken from Options on load and given back
    ''' to Options on OK.
    ''' </summary>
    Private locOptions As Options_cls
    ''' <summary>
    ''' Set True on OK when any Get function found a changed value.
    ''' </summary>
    Public DataChanged As Boolean

    Private Sub Options_frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        locOptions = Options
        SetTexts()
        SetLanguageTexts()
        SetUnitsTexts()
    End Sub

#Region "Language"
#Region "Set"
    Private Sub SetTexts()
        Language_group.Text = GlobalFunction.GetLanguageText("LANGUAGE")
        ProgramLanguage_label.Text = GlobalFunction.GetLanguageText("PROGRAM")
        PrintOutLanguage_label.Text = GlobalFunction.GetLanguageText("PRINTOUT")
        UnitSystem_group.Text = GlobalFunction.GetLanguageText("UNITSYSTEM")
        ProgramUnitSystem_label.Text = GlobalFunction.GetLanguageText("PROGRAM")
        PrintOutUnitSystem_label.Text = GlobalFunction.GetLanguageText("PRINTOUT")
    End Sub

    Private Sub SetLanguageTexts()
        ProgramLanguage_combo.Items.Clear()
        PrintOutLanguage_combo.Items.Clear()
        ' Each row has a numeric language id in column 0 and its display name in column 1. Both
        ' combos get the names in table order.
        For Each row As DataRow In GlobalData_mod.LanguageNames.locItems.Rows
            ProgramLanguage_combo.Items.Add(row(1))
            PrintOutLanguage_combo.Items.Add(row(1))
            ' The item just added is at Count - 1, so the row whose id equals the stored language
            ' becomes the selection.
            If locOptions.ProgramLanguage = CInt(row(0)) Then ProgramLanguage_combo.SelectedIndex = ProgramLanguage_combo.Items.Count - 1
            If locOptions.PrintOutLanguage = CInt(row(0)) Then PrintOutLanguage_combo.SelectedIndex = PrintOutLanguage_combo.Items.Count - 1
        Next
    End Sub
#End Region
#Region "Get"
    Private Function GetLanguageTexts() As Boolean
        GetLanguageTexts = False
        Dim progrStr As String = ProgramLanguage_combo.SelectedItem.ToString
        Dim printStr As String = PrintOutLanguage_combo.SelectedItem.ToString
        ' The combos hold only names, so the id is found again by matching the selected text
        ' against each row's name.
        For Each row As DataRow In GlobalData_mod.LanguageNames.locItems.Rows
            If row(1).ToString = progrStr AndAlso CInt(row(0)) <> Options.ProgramLanguage Then
                GetLanguageTexts = True
                With locOptions
                    .ProgramLanguage = CInt(row(0))
                    .ProgramLanguage_string = progrStr
                End With
            End If
            If row(1).ToString = printStr AndAlso CInt(row(0)) <> Options.PrintOutLanguage Then
                GetLanguageTexts = True
                With locOptions
                    .PrintOutLanguage = CInt(row(0))
                    .PrintOutLanguage_string = printStr
                End With
            End If
        Next
    End Function
#End Region
#End Region

#Region "Units"
#Region "Set unit texts"
    Private Sub SetUnitsTexts()
        ' Items are added as SI then US, so index 0 is SI and index 1 is US, and the stored unit
        ' system is used directly as the index.
        With ProgramUnitSystem_combo.Items
            .Clear()
            .Add("SI")
            .Add("US")
        End With
        ProgramUnitSystem_combo.SelectedIndex = Options.ProgramUnitSystem
        With PrintOutUnitSystem_combo.Items
            .Clear()
            .Add("SI")
            .Add("US")
        End With
        PrintOutUnitSystem_combo.SelectedIndex = Options.PrintOutUnitSystem
    End Sub
#End Region
#Region "Get unit texts"
    Private Function GetUnitTexts() As Boolean
        GetUnitTexts = False
        ' The selected index becomes the stored value (picking US stores 1), and the item text is
        ' kept alongside in the _string field.
        If ProgramUnitSystem_combo.SelectedIndex <> locOptions.ProgramUnitSystem Then
            GetUnitTexts = True
            locOptions.ProgramUnitSystem = ProgramUnitSystem_combo.SelectedIndex
            locOptions.ProgramUnitSystem_string = ProgramUnitSystem_combo.SelectedItem.ToString
        End If

        If PrintOutUnitSystem_combo.SelectedIndex <> locOptions.PrintOutUnitSystem Then
            GetUnitTexts = True
            locOptions.PrintOutUnitSystem = PrintOutUnitSystem_combo.SelectedIndex
            locOptions.PrintOutUnitSystem_string = PrintOutUnitSystem_combo.SelectedItem.ToString
        End If
    End Function
#End Region
#End Region

#Region "Saturation table"
#Region "Get saturation table texts"
    Private Function GetSaturationTexts() As Boolean
        GetSaturationTexts = False

        Return GetSaturationTexts
    End Function
#End Region
#End Region

    Private Sub OK_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_But.Click
        ' Or, unlike OrElse, evaluates all three functions, so each one writes its selections into
        ' locOptions even after an earlier one has returned True.
        If GetLanguageTexts() Or GetUnitTexts() Or GetSaturationTexts() Then DataChanged = True
        Options = locOptions
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_but.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
