' Designer-generated part of the main form's partial class: it declares the form's labels, combo
' box, buttons, picture boxes and menu items as WithEvents fields, and releases the designer's
' component container when the form is disposed.
Imports System.ComponentModel
Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form introduit dans .NET pour remplacer la liste des composants
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's disposal run even if disposing the container
        ' throws.
        Try
            ' Only an explicit Dispose call releases the container, and only once it has been
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the partial class attach to these controls.
    ''' </summary>
    Friend WithEvents SalesManager_label As System.Windows.Forms.Label
    Friend WithEvents Project_label As System.Windows.Forms.Label
    Friend WithEvents Customer_label As System.Windows.Forms.Label
    Friend WithEvents Subcooling_combo As ComboBox
    Friend WithEvents CompressorSize_but As Button
    Friend WithEvents CompressorAccessories_but As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents IDM_QUESTION As MenuItem
    Friend WithEvents OperatingLimitsLegend_pic As PictureBox
    Friend WithEvents ASERCOM_pic As PictureBox
    Friend WithEvents StandardPower_label As Label
    Friend WithEvents StandardPower2_label As Label
    Friend WithEvents StdPower_label As Label
    Friend WithEvents R407Cinfo_but As Button
    Friend WithEvents IDM_HELP_UPDATE_DB As MenuItem
    Friend WithEvents ATEXinfo_but As System.Windows.Forms.Button

    ''' <summary>
    ''' Unlike the controls above, these fields are not WithEvents and are not owned by the
    ''' container.
    ''' </summary>
    Private StartUp As Boolean
    Dim nopage As Integer

End Class
