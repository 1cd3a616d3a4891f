''' <summary>
''' Tests on a FractalKind. The families follow FractalKind's declaration order; each test is
''' written once and its other names call it.
''' </summary>
Friend Module FlagsHelper

    ''' <summary>
    ''' Mandelbrot and Julia, MANDELBROT2 to JULIAI (0 to 5). IsTop, IsFirstKind, IsVariantA and
    ''' IsMandelbrot are other names for it.
    ''' </summary>
    Friend Function cm(ByVal kind As FractalKind) As Boolean
        Return kind >= FractalKind.MANDELBROT2 AndAlso kind <= FractalKind.JULIAI
    End Function

    ''' <summary>
    ''' Phoenix, PHOENIXM to PHOENIXJI (6 to 9). IsBottom, IsSecondKind, IsVariantB,
    ''' UsesConstantD, HasOptionA and IsJulia are other names for it.
    ''' </summary>
    Friend Function cn(ByVal kind As FractalKind) As Boolean
        Return kind >= FractalKind.PHOENIXM AndAlso kind <= FractalKind.PHOENIXJI
    End Function

    ''' <summary>
    ''' Burning Ship, BURNINGSHIPM to BURNINGSHIPJI (10 to 13). IsLeft, IsThirdKind, IsVariantD
    ''' and IsBurningShip are other names for it.
    ''' </summary>
    Friend Function co(ByVal kind As FractalKind) As Boolean
        Return kind >= FractalKind.BURNINGSHIPM AndAlso kind <= FractalKind.BURNINGSHIPJI
    End Function

    ''' <summary>
    ''' Root-finding methods, NEWTON to STEFFENSENI (14 to 25). IsCenter, IsRadial, HasOptionB and
    ''' IsMultibrot are other names for it.
    ''' </summary>
    Friend Function cp(ByVal kind As FractalKind) As Boolean
        Return kind >= FractalKind.NEWTON AndAlso kind <= FractalKind.STEFFENSENI
    End Function

    ''' <summary>
    ''' Nova, NOVAMN to NOVAJSCI (26 to 41). IsRight, IsFourthKind, IsVariantC, UsesConstantR,
    ''' HasOptionC and IsTricorn are other names for it.
    ''' </summary>
    Friend Function cq(ByVal kind As FractalKind) As Boolean
        Return kind >= FractalKind.NOVAMN AndAlso kind <= FractalKind.NOVAJSCI
    End Function

    ''' <summary>
    ''' Bifurcation and Lyapunov, BIFMANDELBROT to BIFLYAPUNOVM (42 to 45). IsNorth, IsFixedView,
    ''' HasOptionD, IsNewton and IsPaletteKind are other names for it.
    ''' </summary>
    Friend Function cr(ByVal kind As FractalKind) As Boolean
        Return kind >= FractalKind.BIFMANDELBROT AndAlso kind <= FractalKind.BIFLYAPUNOVM
    End Function

    ''' <summary>
    ''' Lyapunov, the kinds that carry a mask: BIFLYAPUNOVL and BIFLYAPUNOVM (44 and 45). UsesMask
    ''' and HasFlags are other names for it.
    ''' </summary>
    Friend Function cs(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.BIFLYAPUNOVL OrElse kind = FractalKind.BIFLYAPUNOVM
    End Function

    ''' <summary>
    ''' Buddhabrot, BUDDHABROT and ANTIBUDDHABROT (46 and 47). IsSouth, UsesHitCounts, IsPreset,
    ''' HasOptionE, IsNova and IsGradientKind are other names for it.
    ''' </summary>
    Friend Function ct(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.BUDDHABROT OrElse kind = FractalKind.ANTIBUDDHABROT
    End Function

    ''' <summary>
    ''' The "M" kinds, whose constant is the sample point and whose orbit starts at the initial
    ''' value. HasOffset, IsCombined, IsMandelbrotType and UsesImage are other names for it.
    ''' </summary>
    Friend Function cu(ByVal kind As FractalKind) As Boolean
        Select Case kind
            Case FractalKind.MANDELBROT2, FractalKind.MANDELBROT, FractalKind.MANDELBROTI,
                 FractalKind.PHOENIXM, FractalKind.PHOENIXMI, FractalKind.BURNINGSHIPM, FractalKind.BURNINGSHIPMI,
                 FractalKind.NOVAMN, FractalKind.NOVAMNI, FractalKind.NOVAMH, FractalKind.NOVAMHI,
                 FractalKind.NOVAMHO, FractalKind.NOVAMHOI, FractalKind.NOVAMSC, FractalKind.NOVAMSCI
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Kinds that are not "M" kinds, so their orbit starts at the sample point and the initial
    ''' value is not used. HasOptionF and IsStandard are other names for it.
    ''' </summary>
    Friend Function IgnoresInitial(ByVal kind As FractalKind) As Boolean
        Return Not cu(kind)
    End Function

    ''' <summary>
    ''' The inverted kinds: MANDELBROTI, JULIAI, the odd kinds from PHOENIXMI to NOVAJSCI and
    ''' ANTIBUDDHABROT.
    ''' </summary>
    Friend Function cw(ByVal kind As FractalKind) As Boolean
        Select Case kind
            Case FractalKind.MANDELBROTI, FractalKind.JULIAI, FractalKind.ANTIBUDDHABROT
                Return True
            Case FractalKind.PHOENIXM To FractalKind.NOVAJSCI
                Return kind Mod 2 = 1
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Newton's method: NEWTON, NEWTONI and the Nova kinds with Newton (NOVAMN to NOVAJNI).
    ''' </summary>
    Friend Function cx(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.NEWTON OrElse kind = FractalKind.NEWTONI OrElse
               (kind >= FractalKind.NOVAMN AndAlso kind <= FractalKind.NOVAJNI)
    End Function

    ''' <summary>
    ''' Halley's method: HALLEY, HALLEYI and the Nova kinds with Halley (NOVAMH to NOVAJHI).
    ''' </summary>
    Friend Function cy(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.HALLEY OrElse kind = FractalKind.HALLEYI OrElse
               (kind >= FractalKind.NOVAMH AndAlso kind <= FractalKind.NOVAJHI)
    End Function

    ''' <summary>
    ''' The secant method: SECANTE and SECANTEI.
    ''' </summary>
    Friend Function cz(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.SECANTE OrElse kind = FractalKind.SECANTEI
    End Function

    ''' <summary>
    ''' Householder's method: HOUSEHOLDER, HOUSEHOLDERI and the Nova kinds with Householder
    ''' (NOVAMHO to NOVAJHOI).
    ''' </summary>
    Friend Function da(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.HOUSEHOLDER OrElse kind = FractalKind.HOUSEHOLDERI OrElse
               (kind >= FractalKind.NOVAMHO AndAlso kind <= FractalKind.NOVAJHOI)
    End Function

    ''' <summary>
    ''' Schröder's method: SCHRODER, SCHRODERI and the Nova kinds with Schröder (NOVAMSC to
    ''' NOVAJSCI).
    ''' </summary>
    Friend Function db(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.SCHRODER OrElse kind = FractalKind.SCHRODERI OrElse
               (kind >= FractalKind.NOVAMSC AndAlso kind <= FractalKind.NOVAJSCI)
    End Function

    ''' <summary>
    ''' Steffensen's method: STEFFENSEN and STEFFENSENI.
    ''' </summary>
    Friend Function dc(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.STEFFENSEN OrElse kind = FractalKind.STEFFENSENI
    End Function

#Region "Other names"

    Friend Function IsTop(ByVal kind As FractalKind) As Boolean
        Return cm(kind)
    End Function

    Friend Function IsFirstKind(ByVal kind As FractalKind) As Boolean
        Return cm(kind)
    End Function

    Friend Function IsVariantA(ByVal kind As FractalKind) As Boolean
        Return cm(kind)
    End Function

    Friend Function IsMandelbrot(ByVal kind As FractalKind) As Boolean
        Return cm(kind)
    End Function

    Friend Function IsBottom(ByVal kind As FractalKind) As Boolean
        Return cn(kind)
    End Function

    Friend Function IsSecondKind(ByVal kind As FractalKind) As Boolean
        Return cn(kind)
    End Function

    Friend Function IsVariantB(ByVal kind As FractalKind) As Boolean
        Return cn(kind)
    End Function

    Friend Function UsesConstantD(ByVal kind As FractalKind) As Boolean
        Return cn(kind)
    End Function

    Friend Function HasOptionA(ByVal kind As FractalKind) As Boolean
        Return cn(kind)
    End Function

    Friend Function IsJulia(ByVal kind As FractalKind) As Boolean
        Return cn(kind)
    End Function

    Friend Function IsLeft(ByVal kind As FractalKind) As Boolean
        Return co(kind)
    End Function

    Friend Function IsThirdKind(ByVal kind As FractalKind) As Boolean
        Return co(kind)
    End Function

    Friend Function IsVariantD(ByVal kind As FractalKind) As Boolean
        Return co(kind)
    End Function

    Friend Function IsBurningShip(ByVal kind As FractalKind) As Boolean
        Return co(kind)
    End Function

    Friend Function IsCenter(ByVal kind As FractalKind) As Boolean
        Return cp(kind)
    End Function

    Friend Function IsRadial(ByVal kind As FractalKind) As Boolean
        Return cp(kind)
    End Function

    Friend Function HasOptionB(ByVal kind As FractalKind) As Boolean
        Return cp(kind)
    End Function

    Friend Function IsMultibrot(ByVal kind As FractalKind) As Boolean
        Return cp(kind)
    End Function

    Friend Function IsRight(ByVal kind As FractalKind) As Boolean
        Return cq(kind)
    End Function

    Friend Function IsFourthKind(ByVal kind As FractalKind) As Boolean
        Return cq(kind)
    End Function

    Friend Function IsVariantC(ByVal kind As FractalKind) As Boolean
        Return cq(kind)
    End Function

    Friend Function UsesConstantR(ByVal kind As FractalKind) As Boolean
        Return cq(kind)
    End Function

    Friend Function HasOptionC(ByVal kind As FractalKind) As Boolean
        Return cq(kind)
    End Function

    Friend Function IsTricorn(ByVal kind As FractalKind) As Boolean
        Return cq(kind)
    End Function

    Friend Function IsNorth(ByVal kind As FractalKind) As Boolean
        Return cr(kind)
    End Function

    Friend Function IsFixedView(ByVal kind As FractalKind) As Boolean
        Return cr(kind)
    End Function

    Friend Function HasOptionD(ByVal kind As FractalKind) As Boolean
        Return cr(kind)
    End Function

    Friend Function IsNewton(ByVal kind As FractalKind) As Boolean
        Return cr(kind)
    End Function

    Friend Function IsPaletteKind(ByVal kind As FractalKind) As Boolean
        Return cr(kind)
    End Function

    Friend Function UsesMask(ByVal kind As FractalKind) As Boolean
        Return cs(kind)
    End Function

    Friend Function HasFlags(ByVal kind As FractalKind) As Boolean
        Return cs(kind)
    End Function

    Friend Function IsSouth(ByVal kind As FractalKind) As Boolean
        Return ct(kind)
    End Function

    Friend Function UsesHitCounts(ByVal kind As FractalKind) As Boolean
        Return ct(kind)
    End Function

    Friend Function IsPreset(ByVal kind As FractalKind) As Boolean
        Return ct(kind)
    End Function

    Friend Function HasOptionE(ByVal kind As FractalKind) As Boolean
        Return ct(kind)
    End Function

    Friend Function IsNova(ByVal kind As FractalKind) As Boolean
        Return ct(kind)
    End Function

    Friend Function IsGradientKind(ByVal kind As FractalKind) As Boolean
        Return ct(kind)
    End Function

    Friend Function HasOffset(ByVal kind As FractalKind) As Boolean
        Return cu(kind)
    End Function

    Friend Function IsCombined(ByVal kind As FractalKind) As Boolean
        Return cu(kind)
    End Function

    Friend Function IsMandelbrotType(ByVal kind As FractalKind) As Boolean
        Return cu(kind)
    End Function

    Friend Function UsesImage(ByVal kind As FractalKind) As Boolean
        Return cu(kind)
    End Function

    Friend Function HasOptionF(ByVal kind As FractalKind) As Boolean
        Return IgnoresInitial(kind)
    End Function

    Friend Function IsStandard(ByVal kind As FractalKind) As Boolean
        Return IgnoresInitial(kind)
    End Function

#End Region

End Module
