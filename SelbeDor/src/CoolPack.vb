Namespace CoolPack

    ''' <summary>
    ''' Unit system codes, in the order Options_frm lists them and stores them by index.
    ''' </summary>
    Public Enum UnitSystemTypes As Integer
        SI = 0
        US = 1
    End Enum

End Namespace
