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
End Class
