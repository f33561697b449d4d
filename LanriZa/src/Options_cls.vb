' Holds the chosen program and printout language and unit system, each as an integer and a string,
' plus evaporating and condensing saturation settings.
Option Infer Off

Public Class Options_cls
    Public ProgramLanguage As Integer
    Public PrintOutLanguage As Integer
    Public ProgramLanguage_string As String
    Public PrintOutLanguage_string As String

    Public ProgramUnitSystem As Integer
    Public ProgramUnitSystem_string As String
    Public PrintOutUnitSystem As Integer
    Public PrintOutUnitSystem_string As String

    Public EvapSaturation As Integer
    Public CondSaturation As Integer

End Class
