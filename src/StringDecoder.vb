''' <summary>
''' Stand-in: the program hides its own strings behind numeric keys, and the decoder that held
''' them is not part of these sources. This stand-in decodes nothing and holds no text; it
''' returns a stable placeholder made from the key (the same for the same key, different for
''' different keys), made of letters and digits only, so that it is safe as a resource key or
''' base name, a control name, a path segment, a format or replace template and a separator.
''' It holds no "E" and ends in a digit placeholder, so a number formatted with it stays in the
''' text.
''' </summary>
Friend Module StringDecoder
    Friend Function GetText(ByVal key As Integer) As String
        Return "s" & key.ToString("X8").Replace("E"c, "G"c) & "0"
    End Function
End Module
