''' <summary>
''' The group of the animations window (ImageViewerForm) that ApplyTabState keeps enabled. Each
''' group has one name, and the animations that run it pass it under a second name.
''' </summary>
Friend Enum DisplayMode
    Scale
    Rotation
    CenterXY
    ConstantC
    ConstantD
    ConstantR
    Initial
    Magnification
    ColorCycle
    Levels
    LevelRange
    Palette
    Image
    Displacement
    Exponent = Scale
    Pan = CenterXY
    Offset = ConstantC
    Momentum = ConstantD
    Relaxation = ConstantR
    InitialValue = Initial
    Iterations = Magnification
    ZoomAnimation = Levels
    Neutral = LevelRange
    Animating = Palette
    Export = Image
    FitAnimation = Displacement
End Enum
