''' <summary>
''' The rotation chain between the view and the plane a fractal is computed on, and the text
''' forms of complex values and chains in the parameter records.
''' </summary>
Friend Module RootLocator

    ''' <summary>
    ''' One step of the chain: a turn of Angle radians about Center. New Root(Complex.Zero, 0) is
    ''' the identity.
    ''' </summary>
    Friend Structure Root
        Friend Center As Complex
        Friend Angle As Double

        Friend Sub New(ByVal center As Complex, ByVal angle As Double)
            Me.Center = center
            Me.Angle = angle
        End Sub
    End Structure

    ''' <summary>
    ''' Turns a point by an angle in radians about a pivot.
    ''' </summary>
    Friend Function RotateAround(ByVal point As Complex, ByVal angle As Double, ByVal pivot As Complex) As Complex
        Return (point - pivot) * New Complex(Math.Cos(angle), Math.Sin(angle)) + pivot
    End Function

    ''' <summary>
    ''' Maps a point of the view onto the fractal's plane, applying the steps of the chain from the
    ''' first to the last. Evaluate, Apply, Locate and OffsetRoots are other names for
    ''' it.
    ''' </summary>
    Friend Function Transform(ByVal roots() As Root, ByVal z As Complex) As Complex
        Dim resultado As Complex = z
        For Each paso As Root In roots
            resultado = RotateAround(resultado, paso.Angle, paso.Center)
        Next
        Return resultado
    End Function

    ''' <summary>
    ''' The same mapping through an empty chain, so the value comes back as it is.
    ''' </summary>
    Friend Function Transform(ByVal z As Complex) As Complex
        Return Transform(New Root() {}, z)
    End Function

    Friend Function Evaluate(ByVal roots() As Root, ByVal z As Complex) As Complex
        Return Transform(roots, z)
    End Function

    Friend Function Apply(ByVal roots() As Root, ByVal z As Complex) As Complex
        Return Transform(roots, z)
    End Function

    Friend Function Locate(ByVal roots() As Root, ByVal z As Complex) As Complex
        Return Transform(roots, z)
    End Function

    Friend Function OffsetRoots(ByVal roots() As Root, ByVal z As Complex) As Complex
        Return Transform(roots, z)
    End Function

    ''' <summary>
    ''' The inverse of Transform: maps a point of the fractal's plane back onto the view, undoing
    ''' the steps from the last to the first.
    ''' </summary>
    Friend Function InverseTransform(ByVal roots() As Root, ByVal z As Complex) As Complex
        Dim resultado As Complex = z
        For i As Integer = roots.Length - 1 To 0 Step -1
            resultado = RotateAround(resultado, -roots(i).Angle, roots(i).Center)
        Next
        Return resultado
    End Function

    ''' <summary>
    ''' Adds to the end of the chain a turn of angle radians about pivot, a point of the fractal's
    ''' plane (callers pass the view centre already mapped through the chain). Rotate is another
    ''' name for it.
    ''' </summary>
    Friend Sub RotateRoots(ByRef roots() As Root, ByVal pivot As Complex, ByVal angle As Double)
        ReDim Preserve roots(roots.Length)
        roots(roots.Length - 1) = New Root(pivot, angle)
    End Sub

    Friend Sub Rotate(ByRef roots() As Root, ByVal pivot As Complex, ByVal angle As Double)
        RotateRoots(roots, pivot, angle)
    End Sub

    ''' <summary>
    ''' The squares of the parts, (re², im²). SquareParts is another name for it.
    ''' </summary>
    Friend Function Squares(ByVal z As Complex) As Complex
        Return New Complex(z.Real() * z.Real(), z.Imaginary() * z.Imaginary())
    End Function

    Friend Function SquareParts(ByVal z As Complex) As Complex
        Return Squares(z)
    End Function

    ''' <summary>
    ''' Text of a complex value for the parameter records: both parts in the record's number format
    ''' and culture. FormatValue, FormatComplex and ColorText are other names for it.
    ''' </summary>
    Friend Function ComplexToString(ByVal z As Complex) As String
        Return z.Real().ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture) & StringDecoder.GetText(-671536415) &
               z.Imaginary().ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture)
    End Function

    Friend Function FormatValue(ByVal z As Complex) As String
        Return ComplexToString(z)
    End Function

    Friend Function FormatComplex(ByVal z As Complex) As String
        Return ComplexToString(z)
    End Function

    Friend Function ColorText(ByVal z As Complex) As String
        Return ComplexToString(z)
    End Function

    ''' <summary>
    ''' Text of a chain: for each step its centre and its angle, all with the same separator.
    ''' FormatRoots and IntegerText are other names for it.
    ''' </summary>
    Friend Function RootsToString(ByVal roots() As Root) As String
        Return String.Join(StringDecoder.GetText(-671536415), roots.Select(Function(paso) ComplexToString(paso.Center) & StringDecoder.GetText(-671536415) &
                                                                             paso.Angle.ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture)))
    End Function

    Friend Function FormatRoots(ByVal roots() As Root) As String
        Return RootsToString(roots)
    End Function

    Friend Function IntegerText(ByVal roots() As Root) As String
        Return RootsToString(roots)
    End Function

End Module
