''' <summary>
''' Three load levels, COMPLETO, LIGERO and SELECTIVO, each stored in a single byte.
''' </summary>
Friend Enum LoadLevel As Byte
    COMPLETO = 0
    LIGERO = 1
    SELECTIVO = 2
End Enum
