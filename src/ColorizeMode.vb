''' <summary>
''' Supersampling grid of a render: the value is the number of samples per side of each pixel
''' (FractalForm copies it into Samples). Por_2, Por_4 and Por_8 are other names for the grids.
''' </summary>
Friend Enum ColorizeMode As Byte
    Grid2x2 = 2
    Grid4x4 = 4
    Grid8x8 = 8
    Por_2 = Grid2x2
    Por_4 = Grid4x4
    Por_8 = Grid8x8
End Enum
