''' <summary>
''' Tests on a FractalKind. The families follow FractalKind's declaration order.
''' </summary>
Friend Module FlagsHelper

    ''' <summary>
    ''' Mandelbrot and Julia, MANDELBROT2 to JULIAI (0 to 5).
    ''' </summary>
    Friend Function IsMandelbrotOrJulia(ByVal kind As FractalKind) As Boolean
        Return kind >= FractalKind.MANDELBROT2 AndAlso kind <= FractalKind.JULIAI
    End Function

    ''' <summary>
    ''' Phoenix, PHOENIXM to PHOENIXJI (6 to 9).
    ''' </summary>
    Friend Function IsPhoenix(ByVal kind As FractalKind) As Boolean
        Return kind >= FractalKind.PHOENIXM AndAlso kind <= FractalKind.PHOENIXJI
    End Function

    ''' <summary>
    ''' Burning Ship, BURNINGSHIPM to BURNINGSHIPJI (10 to 13).
    ''' </summary>
    Friend Function IsBurningShip(ByVal kind As FractalKind) As Boolean
        Return kind >= FractalKind.BURNINGSHIPM AndAlso kind <= FractalKind.BURNINGSHIPJI
    End Function

    ''' <summary>
    ''' Root-finding methods, NEWTON to STEFFENSENI (14 to 25).
    ''' </summary>
    Friend Function IsRootFinding(ByVal kind As FractalKind) As Boolean
        Return kind >= FractalKind.NEWTON AndAlso kind <= FractalKind.STEFFENSENI
    End Function

    ''' <summary>
    ''' Nova, NOVAMN to NOVAJSCI (26 to 41).
    ''' </summary>
    Friend Function IsNova(ByVal kind As FractalKind) As Boolean
        Return kind >= FractalKind.NOVAMN AndAlso kind <= FractalKind.NOVAJSCI
    End Function

    ''' <summary>
    ''' Bifurcation and Lyapunov, BIFMANDELBROT to BIFLYAPUNOVM (42 to 45).
    ''' </summary>
    Friend Function IsBifurcation(ByVal kind As FractalKind) As Boolean
        Return kind >= FractalKind.BIFMANDELBROT AndAlso kind <= FractalKind.BIFLYAPUNOVM
    End Function

    ''' <summary>
    ''' Lyapunov, the kinds that carry a mask: BIFLYAPUNOVL and BIFLYAPUNOVM (44 and 45).
    ''' </summary>
    Friend Function UsesMask(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.BIFLYAPUNOVL OrElse kind = FractalKind.BIFLYAPUNOVM
    End Function

    ''' <summary>
    ''' Buddhabrot, BUDDHABROT and ANTIBUDDHABROT (46 and 47).
    ''' </summary>
    Friend Function IsBuddhabrot(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.BUDDHABROT OrElse kind = FractalKind.ANTIBUDDHABROT
    End Function

    ''' <summary>
    ''' The "M" kinds, whose constant is the sample point and whose orbit starts at the initial
    ''' value.
    ''' </summary>
    Friend Function IsMandelbrotType(ByVal kind As FractalKind) As Boolean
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
    ''' value is not used.
    ''' </summary>
    Friend Function IgnoresInitial(ByVal kind As FractalKind) As Boolean
        Return Not IsMandelbrotType(kind)
    End Function

    ''' <summary>
    ''' The inverted kinds: MANDELBROTI, JULIAI, the odd kinds from PHOENIXMI to NOVAJSCI and
    ''' ANTIBUDDHABROT.
    ''' </summary>
    Friend Function IsInverted(ByVal kind As FractalKind) As Boolean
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
    Friend Function IsNewtonMethod(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.NEWTON OrElse kind = FractalKind.NEWTONI OrElse
               (kind >= FractalKind.NOVAMN AndAlso kind <= FractalKind.NOVAJNI)
    End Function

    ''' <summary>
    ''' Halley's method: HALLEY, HALLEYI and the Nova kinds with Halley (NOVAMH to NOVAJHI).
    ''' </summary>
    Friend Function IsHalleyMethod(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.HALLEY OrElse kind = FractalKind.HALLEYI OrElse
               (kind >= FractalKind.NOVAMH AndAlso kind <= FractalKind.NOVAJHI)
    End Function

    ''' <summary>
    ''' The secant method: SECANTE and SECANTEI.
    ''' </summary>
    Friend Function IsSecantMethod(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.SECANTE OrElse kind = FractalKind.SECANTEI
    End Function

    ''' <summary>
    ''' Householder's method: HOUSEHOLDER, HOUSEHOLDERI and the Nova kinds with Householder
    ''' (NOVAMHO to NOVAJHOI).
    ''' </summary>
    Friend Function IsHouseholderMethod(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.HOUSEHOLDER OrElse kind = FractalKind.HOUSEHOLDERI OrElse
               (kind >= FractalKind.NOVAMHO AndAlso kind <= FractalKind.NOVAJHOI)
    End Function

    ''' <summary>
    ''' Schröder's method: SCHRODER, SCHRODERI and the Nova kinds with Schröder (NOVAMSC to
    ''' NOVAJSCI).
    ''' </summary>
    Friend Function IsSchroderMethod(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.SCHRODER OrElse kind = FractalKind.SCHRODERI OrElse
               (kind >= FractalKind.NOVAMSC AndAlso kind <= FractalKind.NOVAJSCI)
    End Function

    ''' <summary>
    ''' Steffensen's method: STEFFENSEN and STEFFENSENI.
    ''' </summary>
    Friend Function IsSteffensenMethod(ByVal kind As FractalKind) As Boolean
        Return kind = FractalKind.STEFFENSEN OrElse kind = FractalKind.STEFFENSENI
    End Function
End Module
