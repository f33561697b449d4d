' Wraps a native library, RefrigXL, in one VB.NET class. Each private Declare binds one routine
' exported by that library, and each public function forwards its arguments to one of those
' routines and hands back the result with little or no work of its own. The class has no fields,
' so instances cannot differ: a value stored through any Set method is held by the library and is
' in effect for every instance and every later call until it is set again. Native routines that
' fill several ByRef outputs are each wrapped by two or three public functions; every one of them
' makes its own call and keeps one output. Optional guess arguments default to -1 and are
' forwarded unchanged.
#Region "Imports"

Imports System
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Font
Imports System.Runtime.InteropServices

Imports SelbeDor
Imports DataBaseTable

#End Region

Public Class RefrigerantCalc_cls

#Region "Init"

#Region "Refprop_Pas_Functions"

    ''' <summary>
    ''' These Declare statements carry no Ansi, Unicode or Auto modifier, so String arguments use
    ''' the Declare default of ANSI text marshaling.
    ''' </summary>
    Private Declare Sub SetRNumberPas Lib "RefrigXL" (ByVal ANum As String)
    ''' <summary>
    ''' The string is passed ByRef so the library can write text back into the caller's variable;
    ''' GetRNumber relies on this to receive its result.
    ''' </summary>
    Private Declare Sub GetRNumberPas Lib "RefrigXL" (ByRef ANum As String)
    ''' <summary>
    ''' Long is the 64-bit VB.NET integer, so this routine receives a 64-bit value, and
    ''' GetInternalNumberPas below returns one.
    ''' </summary>
    Private Declare Sub SetInternalNumberPas Lib "RefrigXL" (ByVal ANum As Long)
    Private Declare Function GetInternalNumberPas Lib "RefrigXL" () As Long
    ''' <summary>
    ''' The setters for formula, names, fluids directory and mix file also pass ByRef, so the
    ''' library is able to write into the variable it is handed; the public wrappers hand it a local
    ''' copy for that reason.
    ''' </summary>
    Private Declare Sub SetFormulaPas Lib "RefrigXL" (ByRef AFormula As String)
    Private Declare Sub GetFormulaPas Lib "RefrigXL" (ByRef AFormula As String)
    Private Declare Sub SetChemicalNamePas Lib "RefrigXL" (ByRef AName As String)
    Private Declare Sub GetChemicalNamePas Lib "RefrigXL" (ByRef AName As String)
    Private Declare Sub SetFullNamePas Lib "RefrigXL" (ByRef AName As String)
    Private Declare Sub GetFullNamePas Lib "RefrigXL" (ByRef AName As String)
    Private Declare Sub SetFluidsDirPas Lib "RefrigXL" (ByRef AName As String)
    Private Declare Sub GetFluidsDirPas Lib "RefrigXL" (ByRef AName As String)
    Private Declare Sub SetMixFilePas Lib "RefrigXL" (ByRef AName As String)
    Private Declare Sub GetMixFilePas Lib "RefrigXL" (ByRef AName As String)
    ''' <summary>
    ''' Unlike the string setters, this takes its Boolean ByVal; SetRefprop reads the value back
    ''' through GetRefpropPas to learn what the library now holds.
    ''' </summary>
    Private Declare Sub SetRefpropPas Lib "RefrigXL" (ByVal AVal As Boolean)
    Private Declare Function GetRefpropPas Lib "RefrigXL" () As Boolean

    ''' <summary>
    ''' These readers take no arguments, so whatever they return can only come from state the
    ''' library already holds.
    ''' </summary>
    Private Declare Function TCKPas Lib "RefrigXL" () As Double
    Private Declare Function TMinPas Lib "RefrigXL" () As Double
    Private Declare Function TMaxPas Lib "RefrigXL" () As Double
    Private Declare Function PCKPas Lib "RefrigXL" () As Double
    Private Declare Function PMinPas Lib "RefrigXL" () As Double
    Private Declare Function PMaxPas Lib "RefrigXL" () As Double
    Private Declare Function VCKPas Lib "RefrigXL" () As Double
    Private Declare Function RMOLPas Lib "RefrigXL" () As Double
    Private Declare Function HCKPas Lib "RefrigXL" () As Double
    Private Declare Function SCKPas Lib "RefrigXL" () As Double
    ''' <summary>
    ''' RefTerPas and RefFysPas return text only through their ByRef argument and have no function
    ''' result.
    ''' </summary>
    Private Declare Sub RefTerPas Lib "RefrigXL" (ByRef ARef As String)
    Private Declare Sub RefFysPas Lib "RefrigXL" (ByRef ARef As String)
    Private Declare Function SupportLiqPas Lib "RefrigXL" () As Boolean
    ''' <summary>
    ''' Declared to return Long, the same 64-bit width as the CompNum index taken by the composition
    ''' readers below.
    ''' </summary>
    Private Declare Function NumComponentsPas Lib "RefrigXL" () As Long
    Private Declare Function GetVapourCompositionPas Lib "RefrigXL" (ByVal CompNum As Long) As Double
    ''' <summary>
    ''' Each composition setter takes exactly three values; there is no form here that accepts more.
    ''' </summary>
    Private Declare Sub SetVapourCompositionPas Lib "RefrigXL" (ByVal X1 As Double, ByVal X2 As Double, ByVal X3 As Double)
    Private Declare Function GetLiquidCompositionPas Lib "RefrigXL" (ByVal CompNum As Long) As Double
    Private Declare Sub SetLiquidCompositionPas Lib "RefrigXL" (ByVal X1 As Double, ByVal X2 As Double, ByVal X3 As Double)
    Private Declare Function GetConcentrationsPas Lib "RefrigXL" (ByVal CompNum As Long) As Double
    Private Declare Sub SetConcentrationsPas Lib "RefrigXL" (ByVal X1 As Double, ByVal X2 As Double, ByVal X3 As Double)
    Private Declare Function ConcentrationsWeightPas Lib "RefrigXL" (ByVal CompNum As Long) As Double
    ''' <summary>
    ''' The reference type is a Byte, while the four values that go with it are Doubles;
    ''' SetHSReferenceInfoPas sets all five in one call.
    ''' </summary>
    Private Declare Function GetHSReferenceTypePas Lib "RefrigXL" () As Byte
    Private Declare Function GetHSReferenceHPas Lib "RefrigXL" () As Double
    Private Declare Function GetHSReferenceSPas Lib "RefrigXL" () As Double
    Private Declare Function GetHSReferenceTPas Lib "RefrigXL" () As Double
    Private Declare Function GetHSReferencePPas Lib "RefrigXL" () As Double
    Private Declare Sub SetHSReferenceInfoPas Lib "RefrigXL" (ByVal RefID As Byte, ByVal H As Double, ByVal S As Double, ByVal T As Double, ByVal P As Double)

    'State Functions
    Private Declare Function PDewTPas Lib "RefrigXL" (ByVal T As Double) As Double
    ''' <summary>
    ''' Routines with a TGuess or VGuess parameter receive -1 from the public wrappers when the
    ''' caller omits the guess.
    ''' </summary>
    Private Declare Function TDewPPas Lib "RefrigXL" (ByVal P As Double, ByVal TGuess As Double) As Double
    Private Declare Function TDewVPas Lib "RefrigXL" (ByVal V As Double, ByVal TGuess As Double) As Double
    Private Declare Function VDewTPas Lib "RefrigXL" (ByVal T As Double, ByVal VGuess As Double) As Double
    Private Declare Function VDewPPas Lib "RefrigXL" (ByVal P As Double, ByVal TGuess As Double, ByVal VGuess As Double) As Double
    Private Declare Function HDewTPas Lib "RefrigXL" (ByVal T As Double, ByVal VGuess As Double) As Double
    Private Declare Function HDewPPas Lib "RefrigXL" (ByVal P As Double, ByVal TGuess As Double, ByVal VGuess As Double) As Double
    Private Declare Function SDewTPas Lib "RefrigXL" (ByVal T As Double, ByVal VGuess As Double) As Double
    Private Declare Function SDewPPas Lib "RefrigXL" (ByVal P As Double, ByVal TGuess As Double, ByVal VGuess As Double) As Double
    ''' <summary>
    ''' A Sub rather than a Function: T, P and V all come back through ByRef, and TDewS, PDewS and
    ''' VDewS each call it to pick out one of them.
    ''' </summary>
    Private Declare Sub TPVDewSPas Lib "RefrigXL" (ByVal S As Double, ByRef T As Double, ByRef P As Double, ByRef V As Double, ByVal TGuess As Double)
    Private Declare Function DPDewDTPas Lib "RefrigXL" (ByVal T As Double) As Double

    ''' <summary>
    ''' xLiqGas is a Byte in every routine that takes it; the public wrappers default it to 1.
    ''' </summary>
    Private Declare Function PTVPas Lib "RefrigXL" (ByVal T As Double, ByVal V As Double, ByVal xLiqGas As Byte) As Double
    Private Declare Function PHTPas Lib "RefrigXL" (ByVal H As Double, ByVal T As Double, ByVal xLiqGas As Byte, ByVal PGuess As Double) As Double
    Private Declare Function TVPPas Lib "RefrigXL" (ByVal V As Double, ByVal P As Double, ByVal xLiqGas As Byte, ByVal TGuess As Double) As Double
    ''' <summary>
    ''' TVSPPas, TVHPPas and TVHSPas each return a T and V pair through ByRef; two public wrappers
    ''' share each routine.
    ''' </summary>
    Private Declare Sub TVSPPas Lib "RefrigXL" (ByVal S As Double, ByVal P As Double, ByRef T As Double, ByRef V As Double, ByVal xLiqGas As Byte, ByVal TGuess As Double, ByVal VGuess As Double)
    Private Declare Sub TVHPPas Lib "RefrigXL" (ByVal H As Double, ByVal P As Double, ByRef T As Double, ByRef V As Double, ByVal xLiqGas As Byte, ByVal TGuess As Double, ByVal VGuess As Double)
    Private Declare Sub TVHSPas Lib "RefrigXL" (ByVal H As Double, ByVal S As Double, ByRef T As Double, ByRef V As Double, ByVal xLiqGas As Byte, ByVal TGuess As Double, ByVal VGuess As Double)
    Private Declare Function TSVPas Lib "RefrigXL" (ByVal S As Double, ByVal V As Double, ByVal xLiqGas As Byte, ByVal TGuess As Double) As Double
    Private Declare Function THVPas Lib "RefrigXL" (ByVal H As Double, ByVal V As Double, ByVal xLiqGas As Byte, ByVal TGuess As Double) As Double
    Private Declare Function VTPPas Lib "RefrigXL" (ByVal T As Double, ByVal P As Double, ByVal xLiqGas As Byte, ByVal VGuess As Double) As Double
    Private Declare Function VTSPas Lib "RefrigXL" (ByVal T As Double, ByVal S As Double, ByVal xLiqGas As Byte, ByVal VGuess As Double) As Double
    Private Declare Function HTVPas Lib "RefrigXL" (ByVal T As Double, ByVal V As Double, ByVal xLiqGas As Byte) As Double
    Private Declare Function HTPPas Lib "RefrigXL" (ByVal T As Double, ByVal P As Double, ByVal xLiqGas As Byte, ByVal VGuess As Double) As Double
    Private Declare Function STVPas Lib "RefrigXL" (ByVal T As Double, ByVal V As Double, ByVal xLiqGas As Byte) As Double
    Private Declare Function STPPas Lib "RefrigXL" (ByVal T As Double, ByVal P As Double, ByVal xLiqGas As Byte, ByVal VGuess As Double) As Double
    ''' <summary>
    ''' The transport routines take T and P only, with no xLiqGas and no guess.
    ''' </summary>
    Private Declare Function MuGasTPPas Lib "RefrigXL" (ByVal T As Double, ByVal P As Double) As Double
    Private Declare Function CondGasTPPas Lib "RefrigXL" (ByVal T As Double, ByVal P As Double) As Double
    Private Declare Function CpGasTPPas Lib "RefrigXL" (ByVal T As Double, ByVal P As Double, ByVal VGuess As Double) As Double
    Private Declare Function CvGasTVPas Lib "RefrigXL" (ByVal T As Double, ByVal V As Double) As Double
    Private Declare Function SoundVelocityTVPPas Lib "RefrigXL" (ByVal T As Double, ByVal V As Double, ByVal P As Double) As Double
    Private Declare Function IsentExpTVPas Lib "RefrigXL" (ByVal T As Double, ByVal V As Double) As Double
    ''' <summary>
    ''' The six partial-derivative routines all take the pair T, V and nothing more.
    ''' </summary>
    Private Declare Function DSDTPas Lib "RefrigXL" (ByVal T As Double, ByVal V As Double) As Double
    Private Declare Function DSDVPas Lib "RefrigXL" (ByVal T As Double, ByVal V As Double) As Double
    Private Declare Function DPDTPas Lib "RefrigXL" (ByVal T As Double, ByVal V As Double) As Double
    Private Declare Function DPDVPas Lib "RefrigXL" (ByVal T As Double, ByVal V As Double) As Double
    Private Declare Function DHDTPas Lib "RefrigXL" (ByVal T As Double, ByVal V As Double) As Double
    Private Declare Function DHDVPas Lib "RefrigXL" (ByVal T As Double, ByVal V As Double) As Double

    'Liquid Functions
    Private Declare Function TBubVPas Lib "RefrigXL" (ByVal V As Double, ByVal TGuess As Double) As Double
    ''' <summary>
    ''' The liquid routines take no xLiqGas argument.
    ''' </summary>
    Private Declare Function TBubHPas Lib "RefrigXL" (ByVal H As Double, ByVal TGuess As Double) As Double
    Private Declare Function TBubSPas Lib "RefrigXL" (ByVal S As Double, ByVal TGuess As Double) As Double
    Private Declare Function VBubTPas Lib "RefrigXL" (ByVal T As Double) As Double
    Private Declare Function VBubPPas Lib "RefrigXL" (ByVal P As Double, ByVal TGuess As Double) As Double
    Private Declare Function MuBubTPas Lib "RefrigXL" (ByVal T As Double) As Double
    Private Declare Function CondBubTPas Lib "RefrigXL" (ByVal T As Double) As Double
    Private Declare Function HBubTPas Lib "RefrigXL" (ByVal T As Double, ByVal VGuess As Double) As Double
    Private Declare Function HBubPPas Lib "RefrigXL" (ByVal P As Double, ByVal TGuess As Double) As Double
    Private Declare Function SBubTPas Lib "RefrigXL" (ByVal T As Double, ByVal VGuess As Double) As Double
    Private Declare Function SBubPPas Lib "RefrigXL" (ByVal P As Double, ByVal TGuess As Double) As Double
    Private Declare Function CpBubTPas Lib "RefrigXL" (ByVal T As Double, ByVal VGuess As Double) As Double
    Private Declare Function TBubPPas Lib "RefrigXL" (ByVal P As Double, ByVal TGuess As Double) As Double
    Private Declare Function PBubTPas Lib "RefrigXL" (ByVal T As Double) As Double
    Private Declare Function VLiqTPPas Lib "RefrigXL" (ByVal T As Double, ByVal P As Double, ByVal VGuess As Double) As Double
    ''' <summary>
    ''' Like TVSPPas but without xLiqGas; TLiqSP and VLiqSP each call it and keep one of its
    ''' outputs.
    ''' </summary>
    Private Declare Sub TVLiqSPPas Lib "RefrigXL" (ByVal S As Double, ByVal P As Double, ByRef T As Double, ByRef V As Double, ByVal TGuess As Double, ByVal VGuess As Double)

    'Phases Boundary Function
    Private Declare Function RTPas Lib "RefrigXL" (ByVal T As Double) As Double

    'Functions For Mixtures
    Private Declare Sub TXPHPas Lib "RefrigXL" (ByVal P As Double, ByVal H As Double, ByRef T As Double, ByRef X As Double, ByVal TGuess As Double)
    ''' <summary>
    ''' The mixture Subs return a second output X beside T or P through ByRef.
    ''' </summary>
    Private Declare Sub TXPSPas Lib "RefrigXL" (ByVal P As Double, ByVal S As Double, ByRef T As Double, ByRef X As Double, ByVal TGuess As Double)
    ''' <summary>
    ''' PXTHPas is the one routine in this group with no guess argument.
    ''' </summary>
    Private Declare Sub PXTHPas Lib "RefrigXL" (ByVal T As Double, ByVal H As Double, ByRef P As Double, ByRef X As Double)
    ''' <summary>
    ''' XTPPas returns X as a plain function result and needs no ByRef local.
    ''' </summary>
    Private Declare Function XTPPas Lib "RefrigXL" (ByVal T As Double, ByVal P As Double) As Double
    Private Declare Function HPXPas Lib "RefrigXL" (ByVal P As Double, ByVal X As Double, ByVal HGuess As Double) As Double
    Private Declare Function SPXPas Lib "RefrigXL" (ByVal P As Double, ByVal X As Double, ByVal SGuess As Double) As Double
    Private Declare Function VPXPas Lib "RefrigXL" (ByVal P As Double, ByVal X As Double, ByVal VGuess As Double) As Double

    'Units
    Private Declare Function GetTemperatureUnitPas Lib "RefrigXL" () As Long
    ''' <summary>
    ''' Unit codes are Long both ways; the public setters read the code back after setting it.
    ''' </summary>
    Private Declare Sub SetTemperatureUnitPas Lib "RefrigXL" (ByVal AUnit As Long)
    Private Declare Function GetPressureUnitPas Lib "RefrigXL" () As Long
    Private Declare Sub SetPressureUnitPas Lib "RefrigXL" (ByVal AUnit As Long)
    Private Declare Function GetVolumeUnitPas Lib "RefrigXL" () As Long
    Private Declare Sub SetVolumeUnitPas Lib "RefrigXL" (ByVal AUnit As Long)
    Private Declare Function GetEnthalpyUnitPas Lib "RefrigXL" () As Long
    Private Declare Sub SetEnthalpyUnitPas Lib "RefrigXL" (ByVal AUnit As Long)
    Private Declare Function GetEntropyUnitPas Lib "RefrigXL" () As Long
    Private Declare Sub SetEntropyUnitPas Lib "RefrigXL" (ByVal AUnit As Long)
    Private Declare Function GetSpecificHeatUnitPas Lib "RefrigXL" () As Long
    Private Declare Sub SetSpecificHeatUnitPas Lib "RefrigXL" (ByVal AUnit As Long)
    Private Declare Function GetViscosityUnitPas Lib "RefrigXL" () As Long
    Private Declare Sub SetViscosityUnitPas Lib "RefrigXL" (ByVal AUnit As Long)
    Private Declare Function GetConductivityUnitPas Lib "RefrigXL" () As Long
    Private Declare Sub SetConductivityUnitPas Lib "RefrigXL" (ByVal AUnit As Long)
    Private Declare Function GetVelocityUnitPas Lib "RefrigXL" () As Long
    Private Declare Sub SetVelocityUnitPas Lib "RefrigXL" (ByVal AUnit As Long)

    ''' <summary>
    ''' The conversions come in ToSI and FromSI pairs, one pair per quantity, each taking and
    ''' returning a single Double.
    ''' </summary>
    Private Declare Function TToSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function TFromSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function PToSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function PFromSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function VToSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function VFromSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function HToSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function HFromSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function SToSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function SFromSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function CToSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function CFromSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function MuToSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function MuFromSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function CondToSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function CondFromSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function VelToSIPas Lib "RefrigXL" (ByVal Value As Double) As Double
    Private Declare Function VelFromSIPas Lib "RefrigXL" (ByVal Value As Double) As Double

#End Region

#End Region

#Region "Private"

#Region "Interface"

#Region "Refprop_CS_Functions"

    ''' <summary>
    ''' ANum has no declared type, so it is Object and is converted to String on the assignment
    ''' below; a number is passed as its string form. The string goes to the library by value, so
    ''' the function returns it as it was passed.
    ''' </summary>
    Public Function SetRNumber(ByVal ANum) As String

        ' Assigning the untyped argument to a String local is where the conversion happens, so an
        ' argument that cannot be converted to String fails here before the library is called.
        Dim TNum As String = ANum

        SetRNumberPas(TNum)

        SetRNumber = TNum

    End Function

    Public Function GetRNumber() As String

        ' If the library leaves the ByRef variable untouched, the caller receives this initial
        ' value.
        Dim TNum As String = ""

        GetRNumberPas(TNum)

        GetRNumber = TNum

    End Function

    ''' <summary>
    ''' The result echoes the argument rather than reading back through GetInternalNumber, so it
    ''' does not show what the library now holds.
    ''' </summary>
    Public Function SetInternalNumber(ByVal ANum As Long) As Long

        SetInternalNumberPas(ANum)

        SetInternalNumber = ANum

    End Function

    Public Function GetInternalNumber() As Long

        GetInternalNumber = GetInternalNumberPas()

    End Function
    ''' <summary>
    ''' AFormula is ByRef but is only read. Copying it to a local first means anything the library
    ''' writes back through its own ByRef parameter lands in TFormula and never in the caller's
    ''' variable.
    ''' </summary>
    Public Function SetFormula(ByRef AFormula As String) As String

        Dim TFormula As String = AFormula

        SetFormulaPas(TFormula)

        ' The result is the local after the call, so it shows any text the library wrote back,
        ' which need not equal the argument.
        SetFormula = TFormula

    End Function

    Public Function GetFormula() As String

        Dim TFormula As String = ""

        ' Same pattern as GetRNumber: an empty local goes in ByRef and whatever the library writes
        ' into it is returned.
        GetFormulaPas(TFormula)

        GetFormula = TFormula

    End Function
    Public Function SetChemicalName(ByRef AName As String) As String

        ' Same copy-then-call pattern as SetFormula; the caller's AName is left as it was.
        Dim TName As String = AName

        SetChemicalNamePas(TName)

        SetChemicalName = TName

    End Function

    Public Function GetChemicalName() As String

        Dim TName As String = ""

        ' The library's text arrives only through the ByRef local; the routine has no return
        ' value.
        GetChemicalNamePas(TName)

        GetChemicalName = TName

    End Function

    Public Function SetFullName(ByRef AName As String) As String

        ' Copy to a local so the caller's AName cannot be replaced by the library's ByRef write.
        Dim TName As String = AName

        SetFullNamePas(TName)

        SetFullName = TName

    End Function

    Public Function GetFullName() As String

        Dim TName As String = ""

        ' Empty-initialised ByRef read, as in GetFormula.
        GetFullNamePas(TName)

        GetFullName = TName

    End Function

    Public Function SetFluidsDir(ByRef AName As String) As String

        ' AName is copied before the call; the returned value is the local after the library has
        ' had the chance to write to it.
        Dim TName As String = AName

        SetFluidsDirPas(TName)

        SetFluidsDir = TName

    End Function

    Public Function GetFluidsDir() As String

        Dim TName As String = ""

        GetFluidsDirPas(TName)

        GetFluidsDir = TName

    End Function
    Public Function SetMixFile(ByRef AName As String) As String

        ' Same local-copy pattern as the other string setters; the result reflects the local after
        ' the call.
        Dim TName As String = AName

        SetMixFilePas(TName)

        SetMixFile = TName

    End Function

    Public Function GetMixFile() As String

        Dim TName As String = ""

        ' The mix-file name comes back only through the ByRef local.
        GetMixFilePas(TName)

        GetMixFile = TName

    End Function

    Public Function SetRefprop(ByVal AVal As Boolean) As Boolean

        SetRefpropPas(AVal)

        ' Reading back after setting lets a caller compare the result with AVal to see whether the
        ' library now holds the requested value.
        SetRefprop = GetRefpropPas()

    End Function

    Public Function GetRefprop() As Boolean

        GetRefprop = GetRefpropPas()

    End Function
    Public Function TCK() As Double

        ' The critical and limit readers from here to SCK each forward one parameterless call and
        ' return its Double unchanged; no caching is done, so each call asks the library again.
        TCK = TCKPas()

    End Function

    Public Function TMin() As Double

        TMin = TMinPas()

    End Function

    Public Function TMax() As Double

        TMax = TMaxPas()

    End Function

    Public Function PCK() As Double

        PCK = PCKPas()

    End Function

    Public Function PMin() As Double

        PMin = PMinPas()

    End Function

    Public Function PMax() As Double

        PMax = PMaxPas()

    End Function

    Public Function VCK() As Double

        VCK = VCKPas()

    End Function

    Public Function RMOL() As Double

        RMOL = RMOLPas()

    End Function

    Public Function HCK() As Double

        HCK = HCKPas()

    End Function

    Public Function SCK() As Double

        SCK = SCKPas()

    End Function

    Public Function RefTer() As String

        Dim TRef As String = ""

        ' RefTerPas has no function result; the text arrives through the empty-initialised ByRef
        ' local.
        RefTerPas(TRef)

        RefTer = TRef

    End Function

    Public Function RefFys() As String

        Dim TRef As String = ""

        ' Same ByRef read as RefTer, using its own native routine.
        RefFysPas(TRef)

        RefFys = TRef

    End Function

    Public Function SupportLiq() As Boolean

        ' Returns the library's Boolean directly; nothing else in this class consults it before
        ' calling the liquid functions.
        SupportLiq = SupportLiqPas()

    End Function
    Public Function NumComponents() As Long

        ' The composition setters below take exactly three values whatever count this reports.
        NumComponents = NumComponentsPas()

    End Function

    Public Function GetVapourComposition(ByVal CompNum As Long) As Double

        ' CompNum is forwarded without any range check, so which numbers are valid is decided by
        ' the library alone.
        GetVapourComposition = GetVapourCompositionPas(CompNum)

    End Function

    Public Function SetVapourComposition(ByVal X1 As Double, ByVal X2 As Double, ByVal X3 As Double) As Long

        ' All three values are forwarded as given; the wrapper neither normalises them nor checks
        ' their sum.
        SetVapourCompositionPas(X1, X2, X3)

        ' A constant 0, so the result says nothing about whether the library accepted the
        ' composition; GetVapourComposition can read the values back.
        SetVapourComposition = 0

    End Function

    Public Function GetLiquidComposition(ByVal CompNum As Long) As Double

        ' CompNum goes through unchecked, as in GetVapourComposition.
        GetLiquidComposition = GetLiquidCompositionPas(CompNum)

    End Function

    Public Function SetLiquidComposition(ByVal X1 As Double, ByVal X2 As Double, ByVal X3 As Double) As Long

        SetLiquidCompositionPas(X1, X2, X3)

        ' Constant result, as in SetVapourComposition.
        SetLiquidComposition = 0

    End Function

    Public Function GetConcentrations(ByVal CompNum As Long) As Double

        ' Reader matching SetConcentrations by name; CompNum is forwarded as given.
        GetConcentrations = GetConcentrationsPas(CompNum)

    End Function

    Public Function SetConcentrations(ByVal X1 As Double, ByVal X2 As Double, ByVal X3 As Double) As Long

        ' Three values forwarded unchanged, with no check on their range or total.
        SetConcentrationsPas(X1, X2, X3)

        ' The 0 here is fixed, not a status from the library.
        SetConcentrations = 0

    End Function

    Public Function ConcentrationsWeight(ByVal CompNum As Long) As Double

        ' Takes a component number like GetConcentrations but calls a separate native routine.
        ConcentrationsWeight = ConcentrationsWeightPas(CompNum)

    End Function

    Public Function GetHSReferenceType() As Byte

        ' The reference type is returned as the library's Byte with no translation.
        GetHSReferenceType = GetHSReferenceTypePas()

    End Function

    Public Function GetHSReferenceH() As Double

        ' Each of these four readers returns one of the Doubles set together by
        ' SetHSReferenceInfo.
        GetHSReferenceH = GetHSReferenceHPas()

    End Function

    Public Function GetHSReferenceS() As Double

        GetHSReferenceS = GetHSReferenceSPas()

    End Function

    Public Function GetHSReferenceT() As Double

        GetHSReferenceT = GetHSReferenceTPas()

    End Function

    Public Function GetHSReferenceP() As Double

        GetHSReferenceP = GetHSReferencePPas()

    End Function

    Public Function SetHSReferenceInfo(ByVal RefID As Byte, ByVal H As Double, ByVal S As Double, ByVal T As Double, ByVal P As Double) As Long

        ' All five values go to the library in one call, so changing one of them means passing the
        ' other four again, for example as read back through the GetHSReference functions.
        SetHSReferenceInfoPas(RefID, H, S, T, P)

        ' A constant 0; no read-back is made.
        SetHSReferenceInfo = 0

    End Function

    'State Functions
    Public Function PDewT(ByVal T As Double) As Double

        ' Takes no guess, so there is no optional argument to supply.
        PDewT = PDewTPas(T)

    End Function

    Public Function TDewP(ByVal P As Double, Optional ByVal TGuess As Double = -1) As Double

        ' When TGuess is omitted the wrapper passes -1; any value the caller gives is forwarded as
        ' is.
        TDewP = TDewPPas(P, TGuess)

    End Function

    Public Function TDewV(ByVal V As Double, Optional ByVal TGuess As Double = -1) As Double

        TDewV = TDewVPas(V, TGuess)

    End Function

    Public Function VDewT(ByVal T As Double, Optional ByVal VGuess As Double = -1) As Double

        ' Same guess default as TDewP, here for V.
        VDewT = VDewTPas(T, VGuess)

    End Function

    Public Function VDewP(ByVal P As Double, Optional ByVal TGuess As Double = -1, Optional ByVal VGuess As Double = -1) As Double

        ' The two guesses default independently, so a caller can supply only VGuess by naming it
        ' and TGuess still goes in as -1.
        VDewP = VDewPPas(P, TGuess, VGuess)

    End Function

    Public Function HDewT(ByVal T As Double, Optional ByVal VGuess As Double = -1) As Double

        ' Enthalpy on the dew side from T, with VGuess defaulting to -1.
        HDewT = HDewTPas(T, VGuess)

    End Function

    Public Function HDewP(ByVal P As Double, Optional ByVal TGuess As Double = -1, Optional ByVal VGuess As Double = -1) As Double

        ' Same two-guess signature as VDewP.
        HDewP = HDewPPas(P, TGuess, VGuess)

    End Function

    Public Function SDewT(ByVal T As Double, Optional ByVal VGuess As Double = -1) As Double

        SDewT = SDewTPas(T, VGuess)

    End Function

    Public Function SDewP(ByVal P As Double, Optional ByVal TGuess As Double = -1, Optional ByVal VGuess As Double = -1) As Double

        ' Mirrors HDewP, forwarding to a different native routine.
        SDewP = SDewPPas(P, TGuess, VGuess)

    End Function

    Public Function TDewS(ByVal S As Double, Optional ByVal TGuess As Double = -1) As Double

        ' T, P and V start at 0, VB's default for Double, and are handed to the library ByRef.
        Dim T As Double, P As Double, V As Double, TRes As Double

        ' TPVDewSPas fills T, P and V in one call; this wrapper keeps only T.
        TPVDewSPas(S, T, P, V, TGuess)

        TRes = T

        TDewS = TRes

    End Function

    Public Function PDewS(ByVal S As Double, Optional ByVal TGuess As Double = -1) As Double

        Dim P As Double, T As Double, V As Double, PRes As Double

        ' Same native call with the same inputs as TDewS, keeping P; getting T, P and V through
        ' the three wrappers runs the routine three times.
        TPVDewSPas(S, T, P, V, TGuess)

        PRes = P

        PDewS = PRes

    End Function

    Public Function VDewS(ByVal S As Double, Optional ByVal TGuess As Double = -1) As Double

        Dim V As Double, T As Double, P As Double

        ' Third reader of TPVDewSPas; the result is taken from V directly without an intermediate
        ' copy.
        TPVDewSPas(S, T, P, V, TGuess)

        VDewS = V

    End Function

    Public Function DPDewDT(ByVal T As Double) As Double

        ' No guess argument; the single T is forwarded.
        DPDewDT = DPDewDTPas(T)

    End Function

    Public Function PTV(ByVal T As Double, ByVal V As Double, Optional ByVal xLiqGas As Byte = 1) As Double

        ' xLiqGas defaults to 1 and is forwarded as a Byte; any other value has to be passed
        ' explicitly.
        PTV = PTVPas(T, V, xLiqGas)

    End Function

    Public Function PHT(ByVal H As Double, ByVal T As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal PGuess As Double = -1) As Double

        ' Arguments go to the library in the order H, T, then xLiqGas and PGuess.
        PHT = PHTPas(H, T, xLiqGas, PGuess)

    End Function

    Public Function TVP(ByVal V As Double, ByVal P As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal TGuess As Double = -1) As Double

        ' V comes before P here, matching TVPPas.
        TVP = TVPPas(V, P, xLiqGas, TGuess)

    End Function

    Public Function TSP(ByVal S As Double, ByVal P As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal TGuess As Double = -1, Optional ByVal VGuess As Double = -1) As Double

        ' T and V are locals so TVSPPas can write both; only T is returned.
        Dim T As Double, V As Double, TRes As Double

        TVSPPas(S, P, T, V, xLiqGas, TGuess, VGuess)

        TRes = T

        TSP = TRes

    End Function

    Public Function VSP(ByVal S As Double, ByVal P As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal TGuess As Double = -1, Optional ByVal VGuess As Double = -1) As Double

        Dim T As Double, V As Double, VRes As Double

        ' Same native call as TSP with the same inputs, keeping V instead of T.
        TVSPPas(S, P, T, V, xLiqGas, TGuess, VGuess)

        VRes = V

        VSP = VRes

    End Function

    Public Function THP(ByVal H As Double, ByVal P As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal TGuess As Double = -1, Optional ByVal VGuess As Double = -1) As Double

        Dim T As Double, V As Double, TRes As Double

        ' TVHPPas fills T and V; THP keeps T and VHP below makes the identical call to keep V.
        TVHPPas(H, P, T, V, xLiqGas, TGuess, VGuess)

        TRes = T

        THP = TRes

    End Function

    Public Function VHP(ByVal H As Double, ByVal P As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal TGuess As Double = -1, Optional ByVal VGuess As Double = -1) As Double

        Dim T As Double, V As Double, VRes As Double

        ' Identical call to THP; the V output is returned.
        TVHPPas(H, P, T, V, xLiqGas, TGuess, VGuess)

        VRes = V

        VHP = VRes

    End Function

    Public Function THS(ByVal H As Double, ByVal S As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal TGuess As Double = -1, Optional ByVal VGuess As Double = -1) As Double

        Dim T As Double, V As Double, TRes As Double

        ' Inputs here are H and S, in that order, rather than a pressure.
        TVHSPas(H, S, T, V, xLiqGas, TGuess, VGuess)

        TRes = T

        THS = TRes

    End Function

    Public Function VHS(ByVal H As Double, ByVal S As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal TGuess As Double = -1, Optional ByVal VGuess As Double = -1) As Double

        Dim T As Double, V As Double, VRes As Double

        ' Same call as THS; V is returned.
        TVHSPas(H, S, T, V, xLiqGas, TGuess, VGuess)

        VRes = V

        VHS = VRes

    End Function

    Public Function TSV(ByVal S As Double, ByVal V As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal TGuess As Double = -1) As Double

        ' A single Double result, so no ByRef locals are needed.
        TSV = TSVPas(S, V, xLiqGas, TGuess)

    End Function

    Public Function THV(ByVal H As Double, ByVal V As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal TGuess As Double = -1) As Double

        ' Same shape as TSV with H in place of S.
        THV = THVPas(H, V, xLiqGas, TGuess)

    End Function

    Public Function VTP(ByVal T As Double, ByVal P As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal VGuess As Double = -1) As Double

        ' VGuess, not TGuess, is the optional guess here.
        VTP = VTPPas(T, P, xLiqGas, VGuess)

    End Function

    Public Function VTS(ByVal T As Double, ByVal S As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal VGuess As Double = -1) As Double

        ' Like VTP, with S as the second input.
        VTS = VTSPas(T, S, xLiqGas, VGuess)

    End Function

    Public Function HTV(ByVal T As Double, ByVal V As Double, Optional ByVal xLiqGas As Byte = 1) As Double

        ' Unlike HTP, there is no guess argument because T and V are both given.
        HTV = HTVPas(T, V, xLiqGas)

    End Function

    Public Function HTP(ByVal T As Double, ByVal P As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal VGuess As Double = -1) As Double

        ' VGuess defaults to -1 while xLiqGas defaults to 1.
        HTP = HTPPas(T, P, xLiqGas, VGuess)

    End Function

    Public Function STV(ByVal T As Double, ByVal V As Double, Optional ByVal xLiqGas As Byte = 1) As Double

        ' Same signature as HTV, for S.
        STV = STVPas(T, V, xLiqGas)

    End Function

    Public Function STP(ByVal T As Double, ByVal P As Double, Optional ByVal xLiqGas As Byte = 1, Optional ByVal VGuess As Double = -1) As Double

        ' Same signature as HTP, for S.
        STP = STPPas(T, P, xLiqGas, VGuess)

    End Function

    Public Function MuGasTP(ByVal T As Double, ByVal P As Double) As Double

        ' Takes T and P only; there is no xLiqGas to choose with.
        MuGasTP = MuGasTPPas(T, P)

    End Function

    Public Function CondGasTP(ByVal T As Double, ByVal P As Double) As Double

        ' Same two inputs as MuGasTP, forwarded to a separate routine.
        CondGasTP = CondGasTPPas(T, P)

    End Function

    Public Function CpGasTP(ByVal T As Double, ByVal P As Double, Optional ByVal VGuess As Double = -1) As Double

        ' The only gas reader in this group with a guess, VGuess defaulting to -1.
        CpGasTP = CpGasTPPas(T, P, VGuess)

    End Function

    Public Function CvGasTV(ByVal T As Double, ByVal V As Double) As Double

        ' Takes V rather than P as its second input.
        CvGasTV = CvGasTVPas(T, V)

    End Function

    Public Function SoundVelocityTVP(ByVal T As Double, ByVal V As Double, ByVal P As Double) As Double

        ' All three inputs are forwarded as given; the wrapper derives none of them from the
        ' others.
        SoundVelocityTVP = SoundVelocityTVPPas(T, V, P)

    End Function

    Public Function IsentExpTV(ByVal T As Double, ByVal V As Double) As Double

        ' Forwards the pair T, V to the native routine.
        IsentExpTV = IsentExpTVPas(T, V)

    End Function

    Public Function DSDT(ByVal T As Double, ByVal V As Double) As Double

        ' The six derivative readers from here to DHDV each forward the pair T, V unchanged.
        DSDT = DSDTPas(T, V)

    End Function

    Public Function DSDV(ByVal T As Double, ByVal V As Double) As Double

        DSDV = DSDVPas(T, V)

    End Function

    Public Function DPDT(ByVal T As Double, ByVal V As Double) As Double

        DPDT = DPDTPas(T, V)

    End Function

    Public Function DPDV(ByVal T As Double, ByVal V As Double) As Double

        DPDV = DPDVPas(T, V)

    End Function

    Public Function DHDT(ByVal T As Double, ByVal V As Double) As Double

        DHDT = DHDTPas(T, V)

    End Function

    Public Function DHDV(ByVal T As Double, ByVal V As Double) As Double

        DHDV = DHDVPas(T, V)

    End Function

    'Liquid Functions
    Public Function TBubV(ByVal V As Double, Optional ByVal TGuess As Double = -1) As Double

        ' The liquid readers take no xLiqGas; TGuess defaults to -1 as elsewhere.
        TBubV = TBubVPas(V, TGuess)

    End Function

    Public Function TBubH(ByVal H As Double, Optional ByVal TGuess As Double = -1) As Double

        ' H input with optional TGuess, forwarded unchanged.
        TBubH = TBubHPas(H, TGuess)

    End Function

    Public Function TBubS(ByVal S As Double, Optional ByVal TGuess As Double = -1) As Double

        ' Same shape as TBubH, with S as the input.
        TBubS = TBubSPas(S, TGuess)

    End Function

    Public Function VBubT(ByVal T As Double) As Double

        ' No guess argument, only T.
        VBubT = VBubTPas(T)

    End Function

    Public Function VBubP(ByVal P As Double, Optional ByVal TGuess As Double = -1) As Double

        ' Takes a T guess even though V is the result.
        VBubP = VBubPPas(P, TGuess)

    End Function

    Public Function MuBubT(ByVal T As Double) As Double

        ' T only; no guess.
        MuBubT = MuBubTPas(T)

    End Function

    Public Function CondBubT(ByVal T As Double) As Double

        ' Same signature as MuBubT.
        CondBubT = CondBubTPas(T)

    End Function

    Public Function HBubT(ByVal T As Double, Optional ByVal VGuess As Double = -1) As Double

        ' VGuess is the optional guess for this T input.
        HBubT = HBubTPas(T, VGuess)

    End Function

    Public Function HBubP(ByVal P As Double, Optional ByVal TGuess As Double = -1) As Double

        ' Takes a T guess for a P input.
        HBubP = HBubPPas(P, TGuess)

    End Function

    Public Function SBubT(ByVal T As Double, Optional ByVal VGuess As Double = -1) As Double

        ' Same signature as HBubT.
        SBubT = SBubTPas(T, VGuess)

    End Function

    Public Function SBubP(ByVal P As Double, Optional ByVal TGuess As Double = -1) As Double

        ' Same signature as HBubP.
        SBubP = SBubPPas(P, TGuess)

    End Function

    Public Function CpBubT(ByVal T As Double, Optional ByVal VGuess As Double = -1) As Double

        ' VGuess defaults to -1.
        CpBubT = CpBubTPas(T, VGuess)

    End Function

    Public Function TBubP(ByVal P As Double, Optional ByVal TGuess As Double = -1) As Double

        ' P input, TGuess defaulting to -1.
        TBubP = TBubPPas(P, TGuess)

    End Function

    Public Function PBubT(ByVal T As Double) As Double

        ' T only.
        PBubT = PBubTPas(T)

    End Function

    Public Function VLiqTP(ByVal T As Double, ByVal P As Double, Optional ByVal VGuess As Double = -1) As Double

        ' Both T and P are given; only VGuess is optional.
        VLiqTP = VLiqTPPas(T, P, VGuess)

    End Function

    Public Function TLiqSP(ByVal S As Double, ByVal P As Double, Optional ByVal TGuess As Double = -1, Optional ByVal VGuess As Double = -1) As Double

        ' TVLiqSPPas fills T and V and takes no xLiqGas, unlike TVSPPas used by TSP.
        Dim T As Double, V As Double, TRes As Double

        TVLiqSPPas(S, P, T, V, TGuess, VGuess)

        TRes = T

        TLiqSP = TRes

    End Function

    Public Function VLiqSP(ByVal S As Double, ByVal P As Double, Optional ByVal TGuess As Double = -1, Optional ByVal VGuess As Double = -1) As Double

        Dim T As Double, V As Double, VRes As Double

        ' Same call as TLiqSP with the same inputs; V is returned.
        TVLiqSPPas(S, P, T, V, TGuess, VGuess)

        VRes = V

        VLiqSP = VRes

    End Function

    'Phases Boundary Function
    Public Function RT(ByVal T As Double) As Double

        ' Single T input, forwarded unchanged.
        RT = RTPas(T)

    End Function

    'Functions For Mixtures
    Public Function TPH(ByVal P As Double, ByVal H As Double, Optional ByVal TGuess As Double = -1) As Double

        ' TXPHPas returns T and X together; TPH keeps T and XPH keeps X, each with its own call.
        ' The argument order is P then H, the reverse of THP.
        Dim T As Double, X As Double, TRes As Double

        TXPHPas(P, H, T, X, TGuess)

        TRes = T

        TPH = TRes

    End Function

    Public Function XPH(ByVal P As Double, ByVal H As Double, Optional ByVal TGuess As Double = -1) As Double

        Dim T As Double, X As Double, XRes As Double

        ' Same native call as TPH; X is returned.
        TXPHPas(P, H, T, X, TGuess)

        XRes = X

        XPH = XRes

    End Function

    Public Function TPS(ByVal P As Double, ByVal S As Double, Optional ByVal TGuess As Double = -1) As Double

        Dim T As Double, X As Double, TRes As Double

        ' TXPSPas fills T and X; TPS keeps T.
        TXPSPas(P, S, T, X, TGuess)

        TRes = T

        TPS = TRes

    End Function

    Public Function XPS(ByVal P As Double, ByVal S As Double, Optional ByVal TGuess As Double = -1) As Double

        Dim T As Double, X As Double, XRes As Double

        ' Same call as TPS, keeping X.
        TXPSPas(P, S, T, X, TGuess)

        XRes = X

        XPS = XRes

    End Function

    Public Function PTH(ByVal T As Double, ByVal H As Double) As Double

        ' PXTHPas has no guess argument, so PTH and XTH offer none either.
        Dim P As Double, X As Double, PRes As Double

        PXTHPas(T, H, P, X)

        PRes = P

        PTH = PRes

    End Function

    Public Function XTH(ByVal T As Double, ByVal H As Double) As Double

        Dim P As Double, X As Double, XRes As Double

        ' Same call as PTH with the same inputs, keeping X.
        PXTHPas(T, H, P, X)

        XRes = X

        XTH = XRes

    End Function

    Public Function XTP(ByVal T As Double, ByVal P As Double) As Double

        ' A single function result; no ByRef locals are needed.
        XTP = XTPPas(T, P)

    End Function

    Public Function HPX(ByVal P As Double, ByVal X As Double, Optional ByVal HGuess As Double = -1) As Double

        ' Each of these three takes a guess for the value it returns, HGuess, SGuess or VGuess,
        ' defaulting to -1.
        HPX = HPXPas(P, X, HGuess)

    End Function

    Public Function SPX(ByVal P As Double, ByVal X As Double, Optional ByVal SGuess As Double = -1) As Double

        ' Same pattern as HPX for S.
        SPX = SPXPas(P, X, SGuess)

    End Function

    Public Function VPX(ByVal P As Double, ByVal X As Double, Optional ByVal VGuess As Double = -1) As Double

        ' Same pattern as HPX for V.
        VPX = VPXPas(P, X, VGuess)

    End Function

    'Units
    Public Function GetTemperatureUnit() As Long

        ' Returns the library's current code as a Long with no mapping.
        GetTemperatureUnit = GetTemperatureUnitPas()

    End Function

    Public Function SetTemperatureUnit(ByVal AUnit As Long) As Long

        ' The code is forwarded without validation.
        SetTemperatureUnitPas(AUnit)

        ' The result is read back after setting, so a value different from AUnit shows the library
        ' kept another code.
        SetTemperatureUnit = GetTemperatureUnit()

    End Function

    Public Function GetPressureUnit() As Long

        GetPressureUnit = GetPressureUnitPas()

    End Function

    Public Function SetPressureUnit(ByVal AUnit As Long) As Long

        ' Same set-then-read-back pattern as SetTemperatureUnit.
        SetPressureUnitPas(AUnit)

        SetPressureUnit = GetPressureUnit()

    End Function

    Public Function GetVolumeUnit() As Long

        GetVolumeUnit = GetVolumeUnitPas()

    End Function

    Public Function SetVolumeUnit(ByVal AUnit As Long) As Long

        ' Set, then return whatever GetVolumeUnit reports.
        SetVolumeUnitPas(AUnit)

        SetVolumeUnit = GetVolumeUnit()

    End Function

    Public Function GetEnthalpyUnit() As Long

        GetEnthalpyUnit = GetEnthalpyUnitPas()

    End Function

    Public Function SetEnthalpyUnit(ByVal AUnit As Long) As Long

        ' Set-then-read-back, as for temperature.
        SetEnthalpyUnitPas(AUnit)

        SetEnthalpyUnit = GetEnthalpyUnit()

    End Function

    Public Function GetEntropyUnit() As Long

        GetEntropyUnit = GetEntropyUnitPas()

    End Function

    Public Function SetEntropyUnit(ByVal AUnit As Long) As Long

        ' Set-then-read-back, as for temperature.
        SetEntropyUnitPas(AUnit)

        SetEntropyUnit = GetEntropyUnit()

    End Function

    Public Function GetSpecificHeatUnit() As Long

        GetSpecificHeatUnit = GetSpecificHeatUnitPas()

    End Function

    Public Function SetSpecificHeatUnit(ByVal AUnit As Long) As Long

        ' Set-then-read-back, as for temperature.
        SetSpecificHeatUnitPas(AUnit)

        SetSpecificHeatUnit = GetSpecificHeatUnit()

    End Function

    Public Function GetViscosityUnit() As Long

        GetViscosityUnit = GetViscosityUnitPas()

    End Function

    Public Function SetViscosityUnit(ByVal AUnit As Long) As Long

        ' Set-then-read-back, as for temperature.
        SetViscosityUnitPas(AUnit)

        SetViscosityUnit = GetViscosityUnit()

    End Function

    Public Function GetConductivityUnit() As Long

        GetConductivityUnit = GetConductivityUnitPas()

    End Function

    Public Function SetConductivityUnit(ByVal AUnit As Long) As Long

        ' Set-then-read-back, as for temperature.
        SetConductivityUnitPas(AUnit)

        SetConductivityUnit = GetConductivityUnit()

    End Function

    Public Function GetVelocityUnit() As Long

        GetVelocityUnit = GetVelocityUnitPas()

    End Function

    Public Function SetVelocityUnit(ByVal AUnit As Long) As Long

        ' Set-then-read-back, as for temperature.
        SetVelocityUnitPas(AUnit)

        SetVelocityUnit = GetVelocityUnit()

    End Function

    Public Function TToSI(ByVal Value As Double) As Double

        ' No arithmetic is done in VB; each conversion from here to VelFromSI is one forwarded
        ' call that returns the library's result.
        TToSI = TToSIPas(Value)

    End Function

    Public Function TFromSI(ByVal Value As Double) As Double

        ' Paired with TToSI; the two are separate native routines.
        TFromSI = TFromSIPas(Value)

    End Function

    Public Function PToSI(ByVal Value As Double) As Double

        ' Forwards to PToSIPas; its counterpart is PFromSI.
        PToSI = PToSIPas(Value)

    End Function

    Public Function PFromSI(ByVal Value As Double) As Double

        PFromSI = PFromSIPas(Value)

    End Function

    Public Function VToSI(ByVal Value As Double) As Double

        ' Forwarded unchanged, as with the other conversions.
        VToSI = VToSIPas(Value)

    End Function

    Public Function VFromSI(ByVal Value As Double) As Double

        VFromSI = VFromSIPas(Value)

    End Function

    Public Function HToSI(ByVal Value As Double) As Double

        ' Forwarded unchanged; the counterpart is HFromSI.
        HToSI = HToSIPas(Value)

    End Function

    Public Function HFromSI(ByVal Value As Double) As Double

        HFromSI = HFromSIPas(Value)

    End Function

    Public Function SToSI(ByVal Value As Double) As Double

        ' Forwarded unchanged; the counterpart is SFromSI.
        SToSI = SToSIPas(Value)

    End Function

    Public Function SFromSI(ByVal Value As Double) As Double

        SFromSI = SFromSIPas(Value)

    End Function

    Public Function CToSI(ByVal Value As Double) As Double

        ' Forwarded unchanged; the counterpart is CFromSI.
        CToSI = CToSIPas(Value)

    End Function

    Public Function CFromSI(ByVal Value As Double) As Double

        CFromSI = CFromSIPas(Value)

    End Function

    Public Function MuToSI(ByVal Value As Double) As Double

        ' Forwarded unchanged; the counterpart is MuFromSI.
        MuToSI = MuToSIPas(Value)

    End Function

    Public Function MuFromSI(ByVal Value As Double) As Double

        MuFromSI = MuFromSIPas(Value)

    End Function

    Public Function CondToSI(ByVal Value As Double) As Double

        ' Forwarded unchanged; the counterpart is CondFromSI.
        CondToSI = CondToSIPas(Value)

    End Function

    Public Function CondFromSI(ByVal Value As Double) As Double

        CondFromSI = CondFromSIPas(Value)

    End Function

    Public Function VelToSI(ByVal Value As Double) As Double

        ' Forwarded unchanged; the counterpart is VelFromSI.
        VelToSI = VelToSIPas(Value)

    End Function

    Public Function VelFromSI(ByVal Value As Double) As Double

        ' Last of the conversion pairs, forwarded like the others.
        VelFromSI = VelFromSIPas(Value)

    End Function

#End Region

#End Region

#End Region

End Class
