''' <summary>
''' Byte-sized repeat setting with explicit values 0 to 3, so each stored number stays fixed if
''' members are reordered.
''' </summary>
Friend Enum RepeatChoice As Byte
    No = 0
    Yes = 1
    Once = 2
    OnceMore = 3
End Enum
