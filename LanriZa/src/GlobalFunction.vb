' Shared helpers for the rest of the program: conversion between SI and US values for each
' quantity in UnitTypes with the matching unit label, culture-aware parsing and rounding of
' numbers, lookup of localized text in the program and printout language tables, and clamping of
' evaporating and condensing temperatures to ranges set by the project's refrigerant. calcSItoUS
' and calcUStoSI apply the same factors in opposite directions, so converting one way and back
' restores the value apart from floating-point rounding. The text lookups and the temperature
' limits read shared state from GlobalData_mod: the language tables and the project refrigerant.
Option Infer Off

Module GlobalFunction

    Public Enum UnitTypes As Integer
        none = 0
        T = 1
        dT = 2
        Q = 3
        V = 4
        G = 5
        I = 6
        W = 7
    End Enum
    ''' <summary>
    ''' For example 68 °F gives (5/9)*36 = 20 °C; VB's / divides as Double, so 5/9 is not truncated
    ''' to zero.
    ''' </summary>
    Private Function CalcFahrenheitToCelsius(ByVal degF As Double) As Double
        Return ((5 / 9) * (degF - 32))
    End Function

    Private Function CalcCelsiusToFahrenheit(ByVal degC As Double) As Double
        Return ((((9 / 5) * (degC))) + 32)
    End Function
    ''' <summary>
    ''' Each case multiplies by a fixed factor that calcUStoSI divides by, except T, which needs the
    ''' offset formula, and none and I, which pass through. A dT of 10 K gives 18, a difference with
    ''' no offset, while a T of 10 °C gives 50 °F. A typ outside the enum matches no case and the
    ''' function returns 0.
    ''' </summary>
    Public Function calcSItoUS(ByVal SI As Double, ByVal typ As UnitTypes) As Double

        Select Case typ
            Case UnitTypes.none
                Return SI
            Case UnitTypes.T
                Return GlobalFunction.CalcCelsiusToFahrenheit(SI)
            Case UnitTypes.dT
                Return SI * 1.8
            Case UnitTypes.Q
                Return SI * 0.94781712
            Case UnitTypes.V
                Return SI * 35.314666721
            Case UnitTypes.G
                Return SI * 2.20462262
            Case UnitTypes.I
                Return SI
            Case UnitTypes.W
                ' W applies two factors, and calcUStoSI undoes them in reverse order.
                Return SI * 0.94781712 / 0.27777777779
        End Select
    End Function
    ''' <summary>
    ''' Inverse of calcSItoUS: 50 °F gives 10 °C, and 18 in dT gives 10.
    ''' </summary>
    Public Function calcUStoSI(ByVal US As Double, ByVal typ As UnitTypes) As Double

        Select Case typ
            Case UnitTypes.none
                Return US
            Case UnitTypes.T
                Return GlobalFunction.CalcFahrenheitToCelsius(US)
            Case UnitTypes.dT
                Return US / 1.8
            Case UnitTypes.Q
                Return US / 0.94781712
            Case UnitTypes.V
                Return US / 35.314666721
            Case UnitTypes.G
                Return US / 2.20462262
            Case UnitTypes.I
                Return US
            Case UnitTypes.W
                Return US / 0.94781712 * 0.27777777779
        End Select
    End Function
    Public Function UnitText(ByVal typ As UnitTypes, ByVal si As Boolean) As String

        Select Case typ
            Case UnitTypes.T
                If si Then
                    Return "°C"
                Else
                    Return "F"
                End If
            Case UnitTypes.dT
                If si Then
                    Return "K"
                Else
                    Return "F"
                End If
            Case UnitTypes.Q
                If si Then
                    Return "kW"
                Else
                    Return "BTU/s"
                End If
            Case UnitTypes.W
                If si Then
                    Return "W"
                Else
                    Return "BTU/h"
                End If
            Case UnitTypes.V
                If si Then
                    Return "m3/hr"
                Else
                    Return "ft3/hr"
                End If
            Case UnitTypes.G
                If si Then
                    Return "kg/hr"
                Else
                    Return "lb/hr"
                End If
            Case UnitTypes.I
                Return "Amp"
            Case Else
                Return ""
        End Select
    End Function
    Public Function ToDouble(ByVal txt As String) As Double
        Dim decSep As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim groupSep As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
        Dim indexLastDecSep As Integer

        'Step 1 => Replace group separator by decimal separator
        txt = txt.Replace(groupSep, decSep)

        'Step 2 => Remove all group separator
        indexLastDecSep = txt.LastIndexOf(decSep)

        ' Only the last separator is kept as the decimal point and every earlier one is dropped,
        ' so with '.' as decimal and ',' as group, "1,234.5" becomes "1.234.5" and then "1234.5".
        ' A single separator of either kind is read as the decimal point. The rebuild assumes a
        ' one-character separator, and a separator at index 0 is passed to CDbl unchanged.
        If indexLastDecSep > 0 Then
            txt = txt.Substring(0, indexLastDecSep).Replace(decSep, "") & decSep & txt.Substring(indexLastDecSep + 1)
        End If

        ' CDbl parses with the current culture and throws on empty or non-numeric text, so callers
        ' must handle that.
        Return CDbl(txt)
    End Function

    Public Function ToStringDec(ByVal number As Double, Optional ByVal nodec As Integer = 2) As String

        ' Math.Round throws on a negative digit count, hence the clamp. It rounds half to even by
        ' default, so 2.5 with nodec 0 gives 2, and ToString adds no trailing zeros: 1.5 stays
        ' "1.5".
        If nodec < 0 Then nodec = 0
        Return Math.Round(number, nodec).ToString
    End Function
    Function GetLanguageText(ByVal code As String) As String
        Dim rows As System.Data.DataRow()
        Dim text As String = ""
        Try
            ' Quotes in the code are doubled so that the DataTable filter stays a single string
            ' literal. Exactly one match is required; no match, several matches or any exception,
            ' such as a missing table or a third column that is not a string, leave the result
            ' empty, so callers get "" instead of an error.
            rows = GlobalData_mod.ProgramLanguage.locitems.Select("textcode = '" & code.Replace("'", "''") & "'")
            If rows Is Nothing Then Exit Try
            If rows.Length <> 1 Then Exit Try
            text = CType(rows(0)(2), String)
        Catch ex As Exception
        End Try
        Return text
    End Function
    Function GetLanguageTextPrint(ByVal code As String) As String
        Dim rows As System.Data.DataRow()
        Dim text As String = ""
        Try
            ' Same lookup as GetLanguageText but against the printout language table, so printed
            ' captions can use a different language from the screen.
            rows = GlobalData_mod.PrintOutLanguage.locitems.Select("textcode = '" & code.Replace("'", "''") & "'")
            If rows Is Nothing Then Exit Try
            If rows.Length <> 1 Then Exit Try
            text = CType(rows(0)(2), String)
        Catch ex As Exception
        End Try
        Return text
    End Function
    ''' <summary>
    ''' Clamps TE in place, through ByRef, to the range for the project refrigerant, compared
    ''' case-insensitively; an unknown refrigerant leaves TE unchanged and returns False. For R22,
    ''' -50 becomes -45 and the result is True.
    ''' </summary>
    Public Function LimitTE(ByRef TE As Double) As Boolean

        Dim teo As Double = TE
        LimitTE = False

        Select Case GlobalData_mod.Project.Ref.ToUpper
            Case "R134A"
                TE = Math.Min(TE, 20)
                TE = Math.Max(TE, -25)
            Case "R22"
                TE = Math.Min(TE, 10)
                TE = Math.Max(TE, -45)
            Case "R404A"
                TE = Math.Min(TE, 10)
                TE = Math.Max(TE, -45)
            Case "R407C"
                TE = Math.Min(TE, 12)
                TE = Math.Max(TE, -25)
            Case "R744_CO2"
                TE = Math.Min(TE, -25)
                TE = Math.Max(TE, -55)
            Case "R290"
                TE = Math.Min(TE, 15)
                TE = Math.Max(TE, -45)
            Case "R1270"
                TE = Math.Min(TE, 15)
                TE = Math.Max(TE, -45)
        End Select
        ' No bound is zero, so a clamped TE is never 0 and this returns True whenever TE was
        ' changed.
        If teo <> TE Then
            Return (TE <> 0)
        End If
    End Function

    ''' <summary>
    ''' Works like LimitTE for the condensing temperature and returns True exactly when TC was
    ''' clamped; for R404A, 58 becomes 55.
    ''' </summary>
    Public Function LimitTC(ByRef TC As Double) As Boolean

        Dim tco As Double = TC
        LimitTC = False

        Select Case GlobalData_mod.Project.Ref.ToUpper
            Case "R134A"
                TC = Math.Min(TC, 80)
                TC = Math.Max(TC, 20)
            Case "R22"
                TC = Math.Min(TC, 60)
                TC = Math.Max(TC, 20)
            Case "R404A"
                TC = Math.Min(TC, 55)
                TC = Math.Max(TC, 20)
            Case "R407C"
                TC = Math.Min(TC, 62)
                TC = Math.Max(TC, 20)
            Case "R744_CO2"
                TC = Math.Min(TC, 10)
                TC = Math.Max(TC, -25)
            Case "R290"
                TC = Math.Min(TC, 70)
                TC = Math.Max(TC, 15)
            Case "R1270"
                TC = Math.Min(TC, 70)
                TC = Math.Max(TC, 15)

        End Select
        If tco <> TC Then
            LimitTC = True
        End If
    End Function

End Module
