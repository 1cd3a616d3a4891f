Partial Public NotInheritable Class Complex
    Private _real As Double
    Private _imaginary As Double

    Friend Sub New(real As Double, imaginary As Double)
        _real = real
        _imaginary = imaginary
    End Sub

    ''' <summary>
    ''' Left must not be Nothing, because Equals is called on it.
    ''' </summary>
    Public Shared Operator =(left As Complex, right As Complex) As Boolean
        Return CBool(IIf(left.Equals(right), True, False))
    End Operator

    Public Shared Operator <>(left As Complex, right As Complex) As Boolean
        Return CBool(IIf(left.Equals(right), False, True))
    End Operator

    Public Shared Operator +(left As Complex, right As Complex) As Complex
        Return New Complex(left.Real() + right.Real(), left.Imaginary() + right.Imaginary())
    End Operator

    Public Shared Operator -(left As Complex, right As Complex) As Complex
        Return New Complex(left.Real() - right.Real(), left.Imaginary() - right.Imaginary())
    End Operator

    Public Shared Operator *(left As Complex, right As Complex) As Complex
        ' Example: (1+2i)*(3+4i) = (3-8) + (4+6)i = -5+10i.
        Return New Complex(left.Real() * right.Real() - left.Imaginary() * right.Imaginary(), left.Real() * right.Imaginary() + left.Imaginary() * right.Real())
    End Operator

    Public Shared Operator /(left As Complex, right As Complex) As Complex
        ' Only right._real is used as the divisor, so right times conjugated must have a zero
        ' imaginary part. Example: (1+2i)/(3+4i) gives divisor 25, numerator 11+2i, result
        ' 0.44+0.08i. A zero divisor yields Infinity or NaN, not an exception.
        Dim numerator As Complex
        Dim conjugated As Complex = right.Conjugate()
        ' This rebinds only the local parameter to a new value; the caller's operand is unchanged.
        right *= conjugated
        numerator = left * conjugated
        Return New Complex(numerator._real / right._real, numerator._imaginary / right._real)
    End Operator

    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing OrElse Me.GetType() IsNot obj.GetType() Then
            Return False
        End If
        Dim other As Complex = CType(obj, Complex)
        ' Exact Double comparison, so a NaN part never equals itself.
        Return CBool(IIf(Me.Real() = other.Real() And Imaginary() = other.Imaginary(), True, False))
    End Function

    ''' <summary>
    ''' Real part. Re, GetReal and X are other names for it.
    ''' </summary>
    Public Function Real() As Double
        Return _real
    End Function

    Public Function Re() As Double
        Return Real()
    End Function

    Public Function GetReal() As Double
        Return Real()
    End Function

    Public Function X() As Double
        Return Real()
    End Function

    ''' <summary>
    ''' Imaginary part. Im, Imag, GetImaginary and Y are other names for it.
    ''' </summary>
    Public Function Imaginary() As Double
        Return _imaginary
    End Function

    Public Function Im() As Double
        Return Imaginary()
    End Function

    Public Function Imag() As Double
        Return Imaginary()
    End Function

    Public Function GetImaginary() As Double
        Return Imaginary()
    End Function

    Public Function Y() As Double
        Return Imaginary()
    End Function

    ''' <summary>
    ''' Modulus |z|. Magnitude and Modulo are other names for it.
    ''' </summary>
    Public Function Modulus() As Double
        Return Math.Sqrt(_real * _real + _imaginary * _imaginary)
    End Function

    Public Function Magnitude() As Double
        Return Modulus()
    End Function

    Public Function Modulo() As Double
        Return Modulus()
    End Function

    ''' <summary>
    ''' The true conjugate, used by the / operator.
    ''' </summary>
    Public Function Conjugate() As Complex
        Return New Complex(_real, -_imaginary)
    End Function

    ''' <summary>
    ''' z^n in polar form, so n may be any Double (non-integer and negative exponents occur).
    ''' Power is another name for it.
    ''' </summary>
    Public Shared Function Pow(z As Complex, n As Double) As Complex
        Dim modulo As Double = Math.Pow(z.Modulus(), n)
        Dim angulo As Double = Math.Atan2(z._imaginary, z._real) * n
        Return New Complex(modulo * Math.Cos(angulo), modulo * Math.Sin(angulo))
    End Function

    Public Shared Function Power(z As Complex, n As Double) As Complex
        Return Pow(z, n)
    End Function

    ''' <summary>
    ''' 1 + 0i.
    ''' </summary>
    Public Shared Function One() As Complex
        Return New Complex(1, 0)
    End Function

    ''' <summary>
    ''' 0 + 0i. Origin is another name for it.
    ''' </summary>
    Public Shared Function Zero() As Complex
        Return New Complex(0, 0)
    End Function

    Public Shared Function Origin() As Complex
        Return Zero()
    End Function

    ''' <summary>
    ''' The inversion 1/z that every inverted ("I") kind applies to its sample. Zero gives NaN
    ''' parts, as the / operator does.
    ''' </summary>
    Public Shared Function Invert(z As Complex) As Complex
        Return One() / z
    End Function
End Class
