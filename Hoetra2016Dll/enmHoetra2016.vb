''' <summary>
''' Keys of the column separators, the same values as ClsHoetraProjekt's TRENN_ constants.
''' </summary>
Public Enum enmTrennzeichen
    trSemikolon = ClsHoetraProjekt.TRENN_SEMIKOLON
    trTabulator = ClsHoetraProjekt.TRENN_TAB
    trLeerzeichen = ClsHoetraProjekt.TRENN_BLANK
    trHash = ClsHoetraProjekt.TRENN_KREUZ
    trAnd = ClsHoetraProjekt.TRENN_AFFE
    trMult = ClsHoetraProjekt.TRENN_STERN
End Enum

''' <summary>
''' Bits of the output parameter, the same values as ClsHoetraPunkt's PARA_OUT_ constants.
''' </summary>
Public Enum enmOutPara
    OutHeader = ClsHoetraPunkt.PARA_OUT_HEADER
End Enum
