Imports System.Collections

Friend NotInheritable Class FirstColumnComparer
    Implements IComparer
    ''' <summary>
    ''' Ordena filas de texto comparando su primer elemento.
    ''' </summary>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Both rows must be String arrays with at least one non-null element. Comparison follows
        ' the current culture.
        Dim letter1() As String = CType(x, String())
        Dim letter2() As String = CType(y, String())

        Return letter1(0).CompareTo(letter2(0))
    End Function
End Class
