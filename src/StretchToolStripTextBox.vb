' ToolStrip text box that widens to fill the strip's free horizontal space, shared equally among
' all such boxes on the strip.
Imports System.Windows.Forms

Friend NotInheritable Class StretchToolStripTextBox
    Inherits ToolStripTextBox

    Public Overrides Function GetPreferredSize(ByVal e As Size) As Size
        ' On the overflow menu or in a vertical strip, it keeps its default size.
        If IsOnOverflow Or Owner.Orientation = Orientation.Vertical Then Return DefaultSize

        ' Example: width 500, a visible overflow button of 20 plus margin 4, other items totalling
        ' 200 with margins, and two stretch boxes with margins of 6 each give 500 − 24 − 200 − 12
        ' = 264, so each box gets 132.
        Dim totalDisponible = Owner.DisplayRectangle.Width
        Dim actual As ToolStripItem

        If Owner.OverflowButton.Visible Then totalDisponible -= _
            Owner.OverflowButton.Width + Owner.OverflowButton.Margin.Horizontal

        Dim contador = 0

        For Each actual In Owner.Items
            If actual.IsOnOverflow Then Continue For
            If TypeOf actual Is StretchToolStripTextBox Then
                contador += 1
                totalDisponible -= actual.Margin.Horizontal
            Else
                totalDisponible -= actual.Width + actual.Margin.Horizontal
            End If
        Next
        '-----------------------------------------------------------------------

        If contador > 1 Then totalDisponible = CInt(totalDisponible / contador)
        ' The result never drops below the default width, even if the strip is already full.
        If totalDisponible < DefaultSize.Width Then totalDisponible = DefaultSize.Width
        'Amplitud mínima

        Dim result = MyBase.GetPreferredSize(e)
        result.Width = totalDisponible
        Return result
    End Function

End Class
