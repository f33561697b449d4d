''' <summary>
''' Holds the state every form shares: the install folder, unit and power-supply tables,
''' current-file and save flags, the Project settings, program options, one instance of each data
''' class, and the selected result row. Forms read and write these fields directly, so a change made
''' in one place is seen everywhere.
''' </summary>
Module GlobalData_mod

    Public ProgDir As String
    Public SIunits() As String = New String() {"°C", "K", "kW"}
    Public USunits() As String = New String() {"F", "F", "BTU/s"}
    ''' <summary>
    ''' Lines up by index with SIunits and USunits. 1.8 and 0.94781712 are the factors for a K-to-F
    ''' difference and for kW to BTU/s.
    ''' </summary>
    Public ConvUnits() As Double = New Double() {0, 1.8, 0.94781712}
    ''' <summary>
    ''' Indexed by GlobalData.PowerSupply. Entries 0 and 1 are 50 Hz, and entries 2 to 4 are 60 Hz.
    ''' </summary>
    Public PowerList() As String = New String() _
        {"380-420 V / 3 / 50 Hz", "220-240 V / 3 / 50 Hz", "440-480 V / 3 / 60 Hz", "380-420 V / 3 / 60 Hz", "220-240 V / 3 / 60 Hz"}
    Public CurFileDefined As Boolean
    Public CurFile As String
    Public NeedSave As Boolean
    Public Project As New GlobalData
    Public ProgOptions As New Options_cls

    'Dichiarazione delle classi globali
    Public Compressor As New SelbeDor.dbCompressor_cls
    Public CompressorData As New SelbeDor.dbCompressorData_cls
    Public CompressorOptions As New SelbeDor.dbCompressorOptions_cls
    Public Motors As New SelbeDor.dbMotor_cls
    Public OperatingLimits As New SelbeDor.dbOperatingLimits_cls
    Public OperatingLimitsAreaCode As New SelbeDor.dbOperatingLimitsAreaCode_cls
    Public OperatingLimitsSpecial As New SelbeDor.dbOperatingLimitsSpecial_cls
    Public LanguageNames As New SelbeDor.dbLanguageNames_cls
    Public ProgramLanguage As New SelbeDor.dbLanguageTexts_cls
    Public PrintOutLanguage As New SelbeDor.dbLanguageTexts_cls
    Public ProgramOptions As New SelbeDor.dbProgramOptions_cls
    Public CalcResult As New SelbeDor.dbCalculationResult_cls
    ''' <summary>
    ''' Nothing until a Result_tree node is selected.
    ''' </summary>
    Public ActCalcResult As DataRow
    Public RefrigerantList As New SelbeDor.dbRefrigerantList_cls
    Public CompressorGroupList As New SelbeDor.dbCompressorGroupList_cls
    Public CompressorList As New SelbeDor.dbCompressorList_cls
    ''' <summary>
    ''' Searched by CompressorName when a result node is selected.
    ''' </summary>
    Public CompressorGroupRefrigerant As New DataTable
    Public ProjectFile As New SelbeDor.dbProjectFile_cls
    Public TalrifenTools As New SelbeDor.TalrifenTools_cls

End Module

'***************************************
'Classe di configurazione del programma

Public Class GlobalData
    ' Dati progetto
    Public Customer As String
    Public Project As String
    Public SalesManager As String
    ' Dati del calcolo
    Public CalcMode As Integer
    Public Ref As String
    Public CompressorGroup As String
    Public Compressor As String

    'Operating values
    Public TE As Double
    Public TC As Double
    Public StandardOp As Boolean
    ''' <summary>
    ''' Used as the selected index of T1Mode_combo.
    ''' </summary>
    Public T1Mode As Integer
    Public T1 As Double
    Public T1e As Double
    Public T3Mode As Integer
    Public dT3 As Double
    Public TEmax As Double
    Public TCmax As Double


    Public RPM As Double
    ''' <summary>
    ''' Index into PowerList. It chooses the 50 Hz or 60 Hz swept volume in the details.
    ''' </summary>
    Public PowerSupply As Integer

    ' se calcmode è selezione potenza
    Public QEtarget As Double
    Public QErange As Double

End Class
