Imports ExploradorFF

Public Class MathsTests

    ''' <summary>
    ''' Compares both parts of the two numbers to nine decimal places.
    ''' </summary>
    Private Shared Sub AssertNear(expected As Complex, actual As Complex)
        Assert.Equal(expected.Real(), actual.Real(), 9)
        Assert.Equal(expected.Imaginary(), actual.Imaginary(), 9)
    End Sub

    <Fact>
    Public Sub PowUsesPolarFormForAnyExponent()
        ' (1 + i)^2 = 1 + 2i - 1 = 2i.
        AssertNear(New Complex(0, 2), Complex.Pow(New Complex(1, 1), 2))
        ' Non-integer exponent: principal square root of -4.
        AssertNear(New Complex(0, 2), Complex.Pow(New Complex(-4, 0), 0.5))
        ' Negative exponent, as Exponent - 2 gives for exponents below 2.
        AssertNear(New Complex(0, -0.5), Complex.Pow(New Complex(0, 2), -1))
    End Sub

    <Fact>
    Public Sub InvertedKindsSampleTheReciprocal()
        Dim z As New Complex(3, 4)
        ' 1 / (3 + 4i) = (3 - 4i) / (3^2 + 4^2) = (3 - 4i) / 25 = 0.12 - 0.16i.
        AssertNear(New Complex(0.12, -0.16), Complex.Invert(z))
        ' Multiplying by the reciprocal gives back one, which checks Invert against the operator.
        AssertNear(Complex.One(), z * Complex.Invert(z))
        ' The instance Conjugate used by the / operator stays the true conjugate.
        AssertNear(New Complex(3, -4), z.Conjugate())
    End Sub

    <Fact>
    Public Sub RotationChainTurnsAboutItsPivotAndInverts()
        Dim roots() As RootLocator.Root = {New RootLocator.Root(Complex.Zero, 0)}
        Dim centro As New Complex(1, 0)
        ' The pivot is the view centre mapped through the chain, as the rotate commands pass it.
        RootLocator.RotateRoots(roots, RootLocator.Transform(roots, centro), Math.PI / 2)
        ' The pivot is a fixed point of the rotation, so the centre maps to itself.
        AssertNear(centro, RootLocator.Transform(roots, centro))
        ' The point (2, 0) lies one unit to the right of the centre (1, 0); after the quarter turn
        ' it lies one unit above it, at (1, 1).
        AssertNear(New Complex(1, 1), RootLocator.Transform(roots, New Complex(2, 0)))
        ' After a second rotation about another pivot, the inverse must still undo the whole
        ' chain, checked on an arbitrary point.
        RootLocator.Rotate(roots, New Complex(-1, 2), 0.3)
        Dim p As New Complex(0.7, -1.9)
        AssertNear(p, RootLocator.InverseTransform(roots, RootLocator.Transform(roots, p)))
    End Sub

    <Fact>
    Public Sub FamilyTestsCoverTheirKindRanges()
        ' Each enum value is checked against every family test, with n as its integer value.
        For Each kind As FractalKind In [Enum].GetValues(GetType(FractalKind))
            Dim n As Integer = kind
            Assert.Equal(n <= 5, FlagsHelper.IsMandelbrotOrJulia(kind))
            Assert.Equal(n >= 6 AndAlso n <= 9, FlagsHelper.IsPhoenix(kind))
            Assert.Equal(n >= 10 AndAlso n <= 13, FlagsHelper.IsBurningShip(kind))
            Assert.Equal(n >= 14 AndAlso n <= 25, FlagsHelper.IsRootFinding(kind))
            Assert.Equal(n >= 26 AndAlso n <= 41, FlagsHelper.IsNova(kind))
            Assert.Equal(n >= 42 AndAlso n <= 45, FlagsHelper.IsBifurcation(kind))
            Assert.Equal(n = 44 OrElse n = 45, FlagsHelper.UsesMask(kind))
            Assert.Equal(n >= 46, FlagsHelper.IsBuddhabrot(kind))
            ' The Mandelbrot types form a fixed list that includes 0 to 2 and pairs taken from the
            ' other families' ranges.
            Assert.Equal({0, 1, 2, 6, 7, 10, 11, 26, 27, 30, 31, 34, 35, 38, 39}.Contains(n), FlagsHelper.IsMandelbrotType(kind))
            ' Inverted kinds are 2, 5 and 47, plus the odd values from 7 to 41; for example, 7 is
            ' inverted and 8 is not.
            Assert.Equal(n = 2 OrElse n = 5 OrElse n = 47 OrElse (n >= 7 AndAlso n <= 41 AndAlso n Mod 2 = 1), FlagsHelper.IsInverted(kind))
            Assert.Equal(n = 14 OrElse n = 15 OrElse (n >= 26 AndAlso n <= 29), FlagsHelper.IsNewtonMethod(kind))
            Assert.Equal(n = 16 OrElse n = 17 OrElse (n >= 30 AndAlso n <= 33), FlagsHelper.IsHalleyMethod(kind))
            Assert.Equal(n = 18 OrElse n = 19, FlagsHelper.IsSecantMethod(kind))
            Assert.Equal(n = 20 OrElse n = 21 OrElse (n >= 34 AndAlso n <= 37), FlagsHelper.IsHouseholderMethod(kind))
            Assert.Equal(n = 22 OrElse n = 23 OrElse (n >= 38 AndAlso n <= 41), FlagsHelper.IsSchroderMethod(kind))
            Assert.Equal(n = 24 OrElse n = 25, FlagsHelper.IsSteffensenMethod(kind))
        Next
    End Sub

    <Fact>
    Public Sub HistoryKeepsItsCapacityAndLimits()
        ' A history with capacity 3 starts out at both of its limits.
        Dim history As New FractalRenderer(FractalRenderer.ZoomMode.Images, 3)
        Assert.True(history.AtLowerLimit)
        Assert.True(history.AtUpperLimit)
        history.SetParameters({"0"})
        For i As Integer = 1 To 3
            ' Whatever SetParameters held, after three added records the history keeps three
            ' items, starting with "1".
            history.AddRecord({CStr(i)})
        Next
        Assert.Equal(3, history.Items.Length)
        Assert.Equal("1", history.Items(0)(0))
        ' The current index points at the newest item, which is the upper limit but not the lower
        ' one.
        Assert.Equal(2, history.CurrentIndex)
        Assert.False(history.AtLowerLimit)
        Assert.True(history.AtUpperLimit)
    End Sub

End Class
