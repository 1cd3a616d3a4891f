''' <summary>
''' The parameter that a value box of the type editor edits.
''' </summary>
Friend Enum EditTarget
    Centro
    ConstanteC
    Distorsion
    Exponente
    Relajacion
    ZInicial
End Enum

''' <summary>
''' The part of a complex parameter that a value box edits.
''' </summary>
Friend Enum EditAction
    ParteReal
    ParteImaginaria
End Enum
